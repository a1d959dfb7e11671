Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.CompteTiers
Imports Lordaren.Winforms.KryptonToolkit.Controls
Imports GallaTor.Winforms.KryptonToolkit.Controls

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Partial Public NotInheritable Class MajCotisation
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm
    Implements IMajCotisationForm

    Private WithEvents dBindCotisation As BindingSource
    Private WithEvents chkAdherentInternet As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents Btn_Actualiser_LivreBovin As Krypton.Toolkit.KryptonButton
    Private WithEvents Lbl_Mvt_Ignore As Krypton.Toolkit.KryptonLabel
    Private WithEvents Btn_Actualiser_NotifMvt As Krypton.Toolkit.KryptonButton
    Private WithEvents Txt_NbMvtIgnore As Krypton.Toolkit.KryptonTextBox
    Private WithEvents TblPan_NotifElectronique As TableLayoutPanel
    Private WithEvents Lbl_Tbl_TxtElectronique As Krypton.Toolkit.KryptonLabel
    Private WithEvents Lbl_Tbl_TxTotal As Krypton.Toolkit.KryptonLabel
    Private WithEvents Lbl_Tbl_NbMvtTotal As Krypton.Toolkit.KryptonLabel
    Private WithEvents Txt_NbMvtPapier As Krypton.Toolkit.KryptonTextBox
    Private WithEvents txt_NbMvtElectronique As Krypton.Toolkit.KryptonTextBox
    Private WithEvents Lbl_Tbl_TxPapier As Krypton.Toolkit.KryptonLabel
    Private WithEvents Pan_AvertModifInterdite As Krypton.Toolkit.KryptonPanel
    Private WithEvents PicBox_Avertissement As PictureBox
    Private WithEvents Lbl_Avertissement As Krypton.Toolkit.KryptonLabel
    Private WithEvents btnFermer As Krypton.Toolkit.KryptonButton
    Private WithEvents HeadGrp_Main As Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents KryptonHeaderGroup2 As Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents Btn_Annuler As Krypton.Toolkit.KryptonButton
    Private WithEvents Btn_Enregistrer As Krypton.Toolkit.KryptonButton
    Private WithEvents KryptonHeaderGroup1 As Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents ListBox_Rubriques As Krypton.Toolkit.KryptonListBox
    Private WithEvents panAdresse As Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonLabel1 As Krypton.Toolkit.KryptonLabel
    Private WithEvents panFacturer As Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonBorderEdge1 As Krypton.Toolkit.KryptonBorderEdge
    Private WithEvents PictureBox1 As PictureBox
    Private WithEvents chkAFacturer As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents KryptonLabel9 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel8 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel6 As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblTauxTva As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel5 As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblTotalHT As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonBorderEdge2 As Krypton.Toolkit.KryptonBorderEdge
    Private WithEvents lblTotalTva As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblTotalTtc As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblNombrePrix As Krypton.Toolkit.KryptonLabel
    Private WithEvents panLivreBovins As Krypton.Toolkit.KryptonPanel
    Private WithEvents panStatNotif As Krypton.Toolkit.KryptonPanel
    Private WithEvents lblTitreStatNotifs As Krypton.Toolkit.KryptonLabel
    Private WithEvents dBindArticle As BindingSource
    Private WithEvents Btn_RechargerAdresseDet As Krypton.Toolkit.KryptonButton
    Private WithEvents Lbl_Tiers As Krypton.Toolkit.KryptonLabel
    Private WithEvents uTiers_NumTiers As TiersSelector
    Private WithEvents panRemise As Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonLabel3 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel2 As Krypton.Toolkit.KryptonLabel
    Private WithEvents txtQuantiteRemise As DecimalTextBox
    Private WithEvents btnVoirFacture As Krypton.Toolkit.KryptonButton
    Private WithEvents panCvoBovins As Krypton.Toolkit.KryptonPanel
    Private WithEvents dtxtUbeAutresBovins As DecimalTextBox
    Private WithEvents KryptonLabel12 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel11 As Krypton.Toolkit.KryptonLabel
    Private WithEvents btnRechargerCvoBovins As Krypton.Toolkit.KryptonButton
    Private WithEvents KryptonLabel4 As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblTitreCvoBovins As Krypton.Toolkit.KryptonLabel
    Private WithEvents dtxtUbeVache As DecimalTextBox
    Private WithEvents dtxtUbeBovins As DecimalTextBox

    ''' <summary>
    ''' Creates the form's controls: the sections list, the header group that shows one section's
    ''' panel at a time, and the section panels, each in a page of the hidden tab control until
    ''' For_Load moves it into the header group.
    ''' </summary>
    ''' <summary>
    ''' A reset of the fee's source binds its lists again; a change of the fee is read again by the
    ''' controls bound to it (Mono's bindings don't follow a change of the current item by themselves).
    ''' </summary>
    Private Sub dBindCotisation_ListesEtLiaisons(sender As Object, e As System.ComponentModel.ListChangedEventArgs)
        If e.ListChangedType = System.ComponentModel.ListChangedType.Reset Then Me.LierListesCotisation()
        If e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged Then Me.RelireLiaisons(Me)
    End Sub

    Private Sub RelireLiaisons(parent As Control)
        For Each c As Control In parent.Controls
            For Each b As Binding In c.DataBindings
                If b.DataSource Is Me.dBindCotisation Then b.ReadValue()
            Next
            Me.RelireLiaisons(c)
        Next
    End Sub

    ''' <summary>
    ''' The editions and the poultry details of the fee shown, read again each time the fee's source
    ''' is reset (a source chained by DataMember to a single object fails under Mono).
    ''' </summary>
    Private Sub LierListesCotisation()
        Dim cot As Lordaren.Facturation.Objets.Cotisation = TryCast(Me.dBindCotisation.Current, Lordaren.Facturation.Objets.Cotisation)
        If cot Is Nothing Then Return
        ' Back to the first row first: Mono's grid keeps its row index over a shorter list.
        If Me.dBindEditions.Count > 0 Then Me.dBindEditions.Position = 0
        If Me.dBindDetailVolaille.Count > 0 Then Me.dBindDetailVolaille.Position = 0
        Me.dBindEditions.DataSource = cot.Editions
        Me.dBindDetailVolaille.DataSource = cot.DetailVolailles
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(MajCotisation))
        Me.dBindCotisation = New System.Windows.Forms.BindingSource(Me.components)
        Me.dBindArticle = New System.Windows.Forms.BindingSource(Me.components)
        Me.dBindEditions = New System.Windows.Forms.BindingSource(Me.components)
        Me.dBindContratCpb = New System.Windows.Forms.BindingSource(Me.components)
        Me.dBindDetailVolaille = New System.Windows.Forms.BindingSource(Me.components)
        Me.dBindServiceNotifElec = New System.Windows.Forms.BindingSource(Me.components)
        Me.txtArticleToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdModeFacture = New Krypton.Toolkit.KryptonCommand()
        Me.cmdModePrelevement = New Krypton.Toolkit.KryptonCommand()
        Me.cmdModeSpecial = New Krypton.Toolkit.KryptonCommand()
        Me.btnSpecForcerFacture = New Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.btnSpecPasserPrelevement = New Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.btnSpecModeSpecial = New Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.HeadGrp_Main = New Krypton.Toolkit.KryptonHeaderGroup()
        Me.ListBox_Rubriques = New Krypton.Toolkit.KryptonListBox()
        Me.tabPanels = New System.Windows.Forms.TabControl()
        Me.panAdresse = New Krypton.Toolkit.KryptonPanel()
        Me.ctlDetenteur = New Lordaren.Winforms.KryptonToolkit.Controls.TiersDetenteurSelector()
        Me.txtDestinataire1 = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtDestinataire2 = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtComplementAdresse = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtAdressePrincipale = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtDistributionSpeciale = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtCodePostal = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtCommune = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtPays = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.Btn_RechargerAdresseDet = New Krypton.Toolkit.KryptonButton()
        Me.Btn_RechargerAdresseCour = New Krypton.Toolkit.KryptonButton()
        Me.panAnnulation = New Krypton.Toolkit.KryptonPanel()
        Me.picboxAnnulation = New System.Windows.Forms.PictureBox()
        Me.Ck_Annule = New Krypton.Toolkit.KryptonCheckBox()
        Me.txtDtAnnulation = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector()
        Me.txtUserAnnulation = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtMotifAnnulation = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.panEditions = New Krypton.Toolkit.KryptonPanel()
        Me.lblTitGridEditions = New Krypton.Toolkit.KryptonLabel()
        Me.dGrid_Editions = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
        Me.btnSupprimerEdition = New Krypton.Toolkit.KryptonButton()
        Me.btnReeditionEdition = New Krypton.Toolkit.KryptonButton()
        Me.btnEditionRelance = New Krypton.Toolkit.KryptonButton()
        Me.btnPrintLettreAnomalieCheque = New Krypton.Toolkit.KryptonButton()
        Me.btnImprDetailTitre = New Krypton.Toolkit.KryptonButton()
        Me.panLivreBovins = New Krypton.Toolkit.KryptonPanel()
        Me.txtDtEditLivreBovin = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector()
        Me.txtNbBovins = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.txtNbPages = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.lblLivreBovinsNombreArrondi = New Krypton.Toolkit.KryptonLabel()
        Me.Btn_Actualiser_LivreBovin = New Krypton.Toolkit.KryptonButton()
        Me.panElevageVeauxBoucherie = New System.Windows.Forms.Panel()
        Me.panStatNotif = New Krypton.Toolkit.KryptonPanel()
        Me.lblTitreStatNotifs = New Krypton.Toolkit.KryptonLabel()
        Me.Txt_NbMvtPapier = New Krypton.Toolkit.KryptonTextBox()
        Me.txt_NbMvtElectronique = New Krypton.Toolkit.KryptonTextBox()
        Me.Txt_NbMvtIgnore = New Krypton.Toolkit.KryptonTextBox()
        Me.Btn_Actualiser_NotifMvt = New Krypton.Toolkit.KryptonButton()
        Me.panRemise = New Krypton.Toolkit.KryptonPanel()
        Me.txtQuantiteRemise = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.panRemboursementN98 = New Krypton.Toolkit.KryptonPanel()
        Me.lblStockN98 = New Krypton.Toolkit.KryptonLabel()
        Me.dtxtStockN98 = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.dtxtFranchise = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.dtxtStockN98Rembourse = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.btnRechargerStockN98 = New Krypton.Toolkit.KryptonButton()
        Me.panCvoBovins = New Krypton.Toolkit.KryptonPanel()
        Me.lblTitreCvoBovins = New Krypton.Toolkit.KryptonLabel()
        Me.dtxtUbeVache = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.dtxtUbeAutresBovins = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.dtxtUbeBovins = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.ckAvecCvoBovins = New Krypton.Toolkit.KryptonCheckBox()
        Me.btnRechargerCvoBovins = New Krypton.Toolkit.KryptonButton()
        Me.lblTxtMontantCvoBovinHT = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.lblTxtMontantForfaitCvoBovinHT = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.radCvoBovin = New System.Windows.Forms.RadioButton()
        Me.radCvoBovinForfait = New System.Windows.Forms.RadioButton()
        Me.lblMessageCVOForfaitBovin = New System.Windows.Forms.Label()
        Me.panCvoForfaitBovin = New Krypton.Toolkit.KryptonPanel()
        Me.panForfaitElevageOC = New Krypton.Toolkit.KryptonPanel()
        Me.lblExplicationForfaitOC = New Krypton.Toolkit.KryptonWrapLabel()
        Me.panCvoOvins = New Krypton.Toolkit.KryptonPanel()
        Me.lblCvoOvins = New Krypton.Toolkit.KryptonLabel()
        Me.lblTitreOvinsRepro = New Krypton.Toolkit.KryptonLabel()
        Me.txtOvinReproLait = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.txtOvinReproViande = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.txtTotalOvinRepro = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.lblValeurUBEOvinRepro = New Krypton.Toolkit.KryptonLabel()
        Me.txtUbeOvinRepro = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.lblTitreOvinsEngr = New Krypton.Toolkit.KryptonLabel()
        Me.txtOvinsEngr = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.txtTotalOvinsEngr = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.lblValeurUBEOvinEngr = New Krypton.Toolkit.KryptonLabel()
        Me.txtUbeOvinsEngr = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.panCvoCaprins = New Krypton.Toolkit.KryptonPanel()
        Me.lblCvoCaprins = New Krypton.Toolkit.KryptonLabel()
        Me.lblTitreCaprinsRepro = New Krypton.Toolkit.KryptonLabel()
        Me.txtCaprinReproLait = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.txtCaprinReproViande = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.txtTotalCaprinRepro = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.lblValeurUBECaprinRepro = New Krypton.Toolkit.KryptonLabel()
        Me.txtUbeCaprinRepro = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.lblTitreCaprinsEngr = New Krypton.Toolkit.KryptonLabel()
        Me.txtCaprinsEngr = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.txtTotalCaprinsEngr = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.lblValeurUBECaprinEngr = New Krypton.Toolkit.KryptonLabel()
        Me.txtUbeCaprinsEngr = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.panCvoForfaitOC = New Krypton.Toolkit.KryptonPanel()
        Me.ckAvecCvoOvinsCaprins = New Krypton.Toolkit.KryptonCheckBox()
        Me.btnRechargerCvoOC = New Krypton.Toolkit.KryptonButton()
        Me.btnAppliquerCvoForfaitOC = New Krypton.Toolkit.KryptonButton()
        Me.panCvoForfaitOC_2015 = New Krypton.Toolkit.KryptonPanel()
        Me.ckAvecCvoOvinsCaprins2015 = New Krypton.Toolkit.KryptonCheckBox()
        Me.btn_ReloadRecensement = New Krypton.Toolkit.KryptonButton()
        Me.lblMessageCVOForfaitOvinsCaprins = New System.Windows.Forms.Label()
        Me.panNbBovinsSuiviAPCA = New Krypton.Toolkit.KryptonPanel()
        Me.txtNbBovinSuiviAPCA = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.lblSuiviNombreArrondi = New Krypton.Toolkit.KryptonLabel()
        Me.btnRechargerSuiviAPCA = New Krypton.Toolkit.KryptonButton()
        Me.panForfNotElec = New Krypton.Toolkit.KryptonPanel()
        Me.lblDtAboInternet = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector()
        Me.ckEstElevageBovin = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckEstElevageOvin = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckSiteNeutreBovin = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckSiteNeutreOvin = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckLogicielFTP = New Krypton.Toolkit.KryptonCheckBox()
        Me.btnRechargerForfaitNotifElect = New Krypton.Toolkit.KryptonButton()
        Me.dGridNotifAboNotifElec = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
        Me.panCotisCPB = New Krypton.Toolkit.KryptonPanel()
        Me.lblContratCpb = New Krypton.Toolkit.KryptonLabel()
        Me.dgwContratCpb = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
        Me.panFacturationVeauxCPB = New Krypton.Toolkit.KryptonPanel()
        Me.lblTitFacturationVeauxCPB = New Krypton.Toolkit.KryptonLabel()
        Me.txtNbFactVeauxCPB = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.btnReloadVeauxCPB = New Krypton.Toolkit.KryptonButton()
        Me.panDocCircOC = New Krypton.Toolkit.KryptonPanel()
        Me.dtxtDebDocCircOC = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector()
        Me.dtxtFinDocCircOC = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector()
        Me.txtNbDocCircOC = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.btnRechargeDocCircOC = New Krypton.Toolkit.KryptonButton()
        Me.panForfaitElevageBovin = New Krypton.Toolkit.KryptonPanel()
        Me.panForfaitElevageVolaille = New Krypton.Toolkit.KryptonPanel()
        Me.lblExplicationForfaitElevageVolailles = New Krypton.Toolkit.KryptonWrapLabel()
        Me.panCvoVolaille = New Krypton.Toolkit.KryptonPanel()
        Me.dGridVolailles = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
        Me.ctlDetailVolaille = New Lordaren.Facturation.Winforms.KryptonToolkit.Controls.CtlFactureMajDetailCotisationVolaille()
        Me.btnRechargerDetailVolailles = New Krypton.Toolkit.KryptonButton()
        Me.panRecensementOC = New Krypton.Toolkit.KryptonPanel()
        Me.txtNum_OvinsLaitReproducteurs = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.txtNum_OvinsViandeReproducteurs = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.txtNum_OvinsLaitAnneePasse = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.txtNum_OvinsViandeAnneePasse = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.txtNum_OvinsEngraisse = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.txtNum_CaprinsLaitReproducteurs = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.txtNum_CaprinsViandeReproducteurs = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.txtNum_CaprinsLaitAnneePasse = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.txtNum_CaprinsViandeAnneePasse = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.txtNum_CaprinsEngraisse = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.btnRechargerRecensementOC = New Krypton.Toolkit.KryptonButton()
        Me.panCaisseCoupDurVolailles = New Krypton.Toolkit.KryptonPanel()
        Me.lblExplicationCaisseCoupDurVolailles = New Krypton.Toolkit.KryptonWrapLabel()
        Me.panFacturationBouclesNaisBovin = New Krypton.Toolkit.KryptonPanel()
        Me.lblTitFacturationBouclesNaisBovin = New Krypton.Toolkit.KryptonLabel()
        Me.txtNbFactBouclesN98_BNAI = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.txtNbFactBouclesN10HDX_BNAI = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.txtNbFactBouclesN10FDX_BNAI = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.txtNbFactBouclesN10_BNAI = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.txtNbFactBoucles_BNAI = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.btnReloadFacturationBouclesNaisBovin = New Krypton.Toolkit.KryptonButton()
        Me.panFacturationBouclesN98 = New Krypton.Toolkit.KryptonPanel()
        Me.lblTitFacturationBouclesN98 = New Krypton.Toolkit.KryptonLabel()
        Me.txtNbFactBouclesN98_BN98 = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.btnReloadFacturationBouclesN98 = New Krypton.Toolkit.KryptonButton()
        Me.panFacturationBouclesN10 = New Krypton.Toolkit.KryptonPanel()
        Me.lblTitFacturationBoucleN10 = New Krypton.Toolkit.KryptonLabel()
        Me.txtNbFactBouclesN10HDX_BN10 = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.txtNbFactBouclesN10FDX_BN10 = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.txtNbFactBouclesN10_BN10 = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.btnReloadFacturationN10 = New Krypton.Toolkit.KryptonButton()
        Me.panFacturationBouclesR2 = New Krypton.Toolkit.KryptonPanel()
        Me.lblTitFacturationBouclesR2 = New Krypton.Toolkit.KryptonLabel()
        Me.txtNbFactBouclesR2Conv_BREB = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.txtNbFactBouclesR2HDX_BREB = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.txtNbFactBouclesR2FDX_BREB = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.txtNbFactBouclesR2Elec_BREB = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.txtNbFactBouclesR2_BREB = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.btnReloadFacturationR2 = New Krypton.Toolkit.KryptonButton()
        Me.panFacturationBouclesR2Conv = New Krypton.Toolkit.KryptonPanel()
        Me.lblTitFacturationBouclesR2Conv = New Krypton.Toolkit.KryptonLabel()
        Me.txtNbFactBouclesR2Conv_BR2C = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.btnReloadFacturationR2Conv = New Krypton.Toolkit.KryptonButton()
        Me.panFacturationBouclesR2Elec = New Krypton.Toolkit.KryptonPanel()
        Me.lblTitFacturationBouclesR2Elec = New Krypton.Toolkit.KryptonLabel()
        Me.txtNbFactBouclesR2HDX_BR2E = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.txtNbFactBouclesR2FDX_BR2E = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.txtNbFactBouclesR2Elec_BR2E = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.btnReloadFacturationR2Elec = New Krypton.Toolkit.KryptonButton()
        Me.chkElevageVeauxBoucherie = New Krypton.Toolkit.KryptonCheckBox()
        Me.lblElevageVeauxBoucherie = New Krypton.Toolkit.KryptonLabel()
        Me.panFacturer = New Krypton.Toolkit.KryptonPanel()
        Me.chkAFacturer = New Krypton.Toolkit.KryptonCheckBox()
        Me.lblNombrePrix = New Krypton.Toolkit.KryptonLabel()
        Me.lblTotalHT = New Krypton.Toolkit.KryptonLabel()
        Me.lblTotalTva = New Krypton.Toolkit.KryptonLabel()
        Me.lblTotalTtc = New Krypton.Toolkit.KryptonLabel()
        Me.lblTauxTva = New Krypton.Toolkit.KryptonLabel()
        Me.lblArticleFacultatif = New System.Windows.Forms.Label()
        Me.lblRemise = New Krypton.Toolkit.KryptonLabel()
        Me.Pan_AvertModifInterdite = New Krypton.Toolkit.KryptonPanel()
        Me.Lbl_Avertissement = New Krypton.Toolkit.KryptonLabel()
        Me.KryptonPanel1 = New Krypton.Toolkit.KryptonPanel()
        Me.txtTypeCotisation = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtAnnee = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtOrganisme = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtTypeFacture = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtNbArticles = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.txtTotalHT = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtTotalTva = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtTotalTTC = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.lblStatutPaiement = New Krypton.Toolkit.KryptonWrapLabel()
        Me.chkAdherentInternet = New Krypton.Toolkit.KryptonCheckBox()
        Me.cmbCategorie = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.txtSectCL = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.panTransfertDetteATM = New System.Windows.Forms.Panel()
        Me.lblTransfertDetteATM = New System.Windows.Forms.Label()
        Me.lblTransfertDetteAtmMontant = New System.Windows.Forms.Label()
        Me.panScinderCVO = New System.Windows.Forms.Panel()
        Me.btnTransfertATM = New Krypton.Toolkit.KryptonButton()
        Me.KryptonPanel2 = New Krypton.Toolkit.KryptonPanel()
        Me.btnFermer = New Krypton.Toolkit.KryptonButton()
        Me.Btn_Enregistrer = New Krypton.Toolkit.KryptonButton()
        Me.Btn_Annuler = New Krypton.Toolkit.KryptonButton()
        Me.btnVoirFacture = New Krypton.Toolkit.KryptonButton()
        Me.lblInfoMontantSansCVO = New System.Windows.Forms.Label()
        Me.Col_LblTypeEdition = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_DtHeEdition = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Libelle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_LblRelance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_CdReponse = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodeRace = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateDebutContrat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateFinContrat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodeTypeVolaille = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateDebutPeriode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateFinPeriode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Quantite = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SuspendLayout()
        ' Sources: the fee, its article, and the lists the fee carries.
        Me.dBindCotisation.DataSource = GetType(Lordaren.Facturation.Objets.Cotisation)
        Me.dBindArticle.DataSource = GetType(Lordaren.Facturation.Objets.CotisationArticle)
        Me.dBindEditions.DataSource = GetType(Lordaren.Facturation.Objets.EditHistoViewFact)
        Me.dBindDetailVolaille.DataSource = GetType(Lordaren.Facturation.Objets.DetailCotisationVolaille)
        AddHandler Me.dBindCotisation.CurrentChanged, Sub(s, e) Me.LierListesCotisation()
        AddHandler Me.dBindCotisation.ListChanged, AddressOf Me.dBindCotisation_ListesEtLiaisons
        ' The three header buttons, each tied to its command.
        Me.cmdModeFacture.Text = "Passer en facture"
        Me.btnSpecForcerFacture.Text = "Passer en facture"
        Me.btnSpecForcerFacture.UniqueName = "btnSpecForcerFacture"
        Me.btnSpecForcerFacture.Image = CType(resources.GetObject("btnSpecForcerFacture.Image"), System.Drawing.Image)
        Me.btnSpecForcerFacture.KryptonCommand = Me.cmdModeFacture
        Me.cmdModePrelevement.Text = "Passer en prélèvement"
        Me.btnSpecPasserPrelevement.Text = "Passer en prélèvement"
        Me.btnSpecPasserPrelevement.UniqueName = "btnSpecPasserPrelevement"
        Me.btnSpecPasserPrelevement.Image = CType(resources.GetObject("btnSpecPasserPrelevement.Image"), System.Drawing.Image)
        Me.btnSpecPasserPrelevement.KryptonCommand = Me.cmdModePrelevement
        Me.cmdModeSpecial.Text = "Mode spécial"
        Me.btnSpecModeSpecial.Text = "Mode spécial"
        Me.btnSpecModeSpecial.UniqueName = "btnSpecModeSpecial"
        Me.btnSpecModeSpecial.Image = CType(resources.GetObject("btnSpecModeSpecial.Image"), System.Drawing.Image)
        Me.btnSpecModeSpecial.KryptonCommand = Me.cmdModeSpecial
        Me.HeadGrp_Main.ButtonSpecs.AddRange(New Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.btnSpecForcerFacture, Me.btnSpecPasserPrelevement, Me.btnSpecModeSpecial})
        Me.HeadGrp_Main.Name = "HeadGrp_Main"
        Me.HeadGrp_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeadGrp_Main.ValuesPrimary.Image = CType(resources.GetObject("HeadGrp_Main.ValuesPrimary.Image"), System.Drawing.Image)
        Me.HeadGrp_Main.Panel.Controls.Add(Me.panFacturer)
        Me.ListBox_Rubriques.Name = "ListBox_Rubriques"
        Me.ListBox_Rubriques.Dock = System.Windows.Forms.DockStyle.Left
        Me.ListBox_Rubriques.Width = 170
        Me.tabPanels.Name = "tabPanels"
        Me.tabPanels.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tabPanels.Height = 40
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.panAdresse.Name = "panAdresse"
        Me.ctlDetenteur.Name = "ctlDetenteur"
        Me.ctlDetenteur.Location = New System.Drawing.Point(8, 4)
        Me.ctlDetenteur.Size = New System.Drawing.Size(460, 25)
        Me.panAdresse.Controls.Add(Me.ctlDetenteur)
        Me.txtDestinataire1.Name = "txtDestinataire1"
        Me.txtDestinataire1.Location = New System.Drawing.Point(8, 33)
        Me.txtDestinataire1.Size = New System.Drawing.Size(460, 25)
        Me.txtDestinataire1.LabelText = "Destinataire 1"
        Me.txtDestinataire1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "FactureDestinataire1", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panAdresse.Controls.Add(Me.txtDestinataire1)
        Me.txtDestinataire2.Name = "txtDestinataire2"
        Me.txtDestinataire2.Location = New System.Drawing.Point(8, 62)
        Me.txtDestinataire2.Size = New System.Drawing.Size(460, 25)
        Me.txtDestinataire2.LabelText = "Destinataire 2"
        Me.txtDestinataire2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "FactureDestinataire2", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panAdresse.Controls.Add(Me.txtDestinataire2)
        Me.txtComplementAdresse.Name = "txtComplementAdresse"
        Me.txtComplementAdresse.Location = New System.Drawing.Point(8, 91)
        Me.txtComplementAdresse.Size = New System.Drawing.Size(460, 25)
        Me.txtComplementAdresse.LabelText = "Complément"
        Me.txtComplementAdresse.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "FactureComplementAdresse", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panAdresse.Controls.Add(Me.txtComplementAdresse)
        Me.txtAdressePrincipale.Name = "txtAdressePrincipale"
        Me.txtAdressePrincipale.Location = New System.Drawing.Point(8, 120)
        Me.txtAdressePrincipale.Size = New System.Drawing.Size(460, 25)
        Me.txtAdressePrincipale.LabelText = "Adresse"
        Me.txtAdressePrincipale.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "FactureAdresseVoie", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panAdresse.Controls.Add(Me.txtAdressePrincipale)
        Me.txtDistributionSpeciale.Name = "txtDistributionSpeciale"
        Me.txtDistributionSpeciale.Location = New System.Drawing.Point(8, 149)
        Me.txtDistributionSpeciale.Size = New System.Drawing.Size(460, 25)
        Me.txtDistributionSpeciale.LabelText = "Distribution spéciale"
        Me.txtDistributionSpeciale.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "FactureDistributionSpeciale", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panAdresse.Controls.Add(Me.txtDistributionSpeciale)
        Me.txtCodePostal.Name = "txtCodePostal"
        Me.txtCodePostal.Location = New System.Drawing.Point(8, 178)
        Me.txtCodePostal.Size = New System.Drawing.Size(460, 25)
        Me.txtCodePostal.LabelText = "Code postal"
        Me.txtCodePostal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "FactureCodePostal", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panAdresse.Controls.Add(Me.txtCodePostal)
        Me.txtCommune.Name = "txtCommune"
        Me.txtCommune.Location = New System.Drawing.Point(8, 207)
        Me.txtCommune.Size = New System.Drawing.Size(460, 25)
        Me.txtCommune.LabelText = "Commune"
        Me.txtCommune.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "FactureCommune", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panAdresse.Controls.Add(Me.txtCommune)
        Me.txtPays.Name = "txtPays"
        Me.txtPays.Location = New System.Drawing.Point(8, 236)
        Me.txtPays.Size = New System.Drawing.Size(460, 25)
        Me.txtPays.LabelText = "Pays"
        Me.txtPays.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "FacturePays", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panAdresse.Controls.Add(Me.txtPays)
        Me.Btn_RechargerAdresseDet.Name = "Btn_RechargerAdresseDet"
        Me.Btn_RechargerAdresseDet.Location = New System.Drawing.Point(8, 265)
        Me.Btn_RechargerAdresseDet.Size = New System.Drawing.Size(260, 28)
        Me.Btn_RechargerAdresseDet.Text = "Recharger adresse de facturation"
        Me.panAdresse.Controls.Add(Me.Btn_RechargerAdresseDet)
        Me.Btn_RechargerAdresseCour.Name = "Btn_RechargerAdresseCour"
        Me.Btn_RechargerAdresseCour.Location = New System.Drawing.Point(8, 297)
        Me.Btn_RechargerAdresseCour.Size = New System.Drawing.Size(260, 28)
        Me.Btn_RechargerAdresseCour.Text = "Recharger adresse courrier"
        Me.panAdresse.Controls.Add(Me.Btn_RechargerAdresseCour)
        Me.panAdresse.Size = New System.Drawing.Size(580, 333)
        Me.panAdresse.AutoScroll = True
        Me.TabPage1.Controls.Add(Me.panAdresse)
        Me.tabPanels.TabPages.Add(Me.TabPage1)
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.panAnnulation.Name = "panAnnulation"
        Me.picboxAnnulation.Name = "picboxAnnulation"
        Me.picboxAnnulation.Location = New System.Drawing.Point(8, 4)
        Me.picboxAnnulation.Size = New System.Drawing.Size(460, 40)
        Me.panAnnulation.Controls.Add(Me.picboxAnnulation)
        Me.Ck_Annule.Name = "Ck_Annule"
        Me.Ck_Annule.Location = New System.Drawing.Point(8, 48)
        Me.Ck_Annule.Size = New System.Drawing.Size(300, 25)
        Me.Ck_Annule.Text = "Cotisation annulée"
        Me.Ck_Annule.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindCotisation, "FactureAnnule", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panAnnulation.Controls.Add(Me.Ck_Annule)
        Me.txtDtAnnulation.Name = "txtDtAnnulation"
        Me.txtDtAnnulation.Location = New System.Drawing.Point(8, 77)
        Me.txtDtAnnulation.Size = New System.Drawing.Size(460, 25)
        Me.txtDtAnnulation.LabelText = "Date d'annulation"
        Me.txtDtAnnulation.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "DateAnnulation", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panAnnulation.Controls.Add(Me.txtDtAnnulation)
        Me.txtUserAnnulation.Name = "txtUserAnnulation"
        Me.txtUserAnnulation.Location = New System.Drawing.Point(8, 106)
        Me.txtUserAnnulation.Size = New System.Drawing.Size(460, 25)
        Me.txtUserAnnulation.LabelText = "Annulée par"
        Me.txtUserAnnulation.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "UtilisateurAnnulation", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panAnnulation.Controls.Add(Me.txtUserAnnulation)
        Me.txtMotifAnnulation.Name = "txtMotifAnnulation"
        Me.txtMotifAnnulation.Location = New System.Drawing.Point(8, 135)
        Me.txtMotifAnnulation.Size = New System.Drawing.Size(460, 25)
        Me.txtMotifAnnulation.LabelText = "Motif"
        Me.txtMotifAnnulation.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "MotifAnnulation", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panAnnulation.Controls.Add(Me.txtMotifAnnulation)
        Me.panAnnulation.Size = New System.Drawing.Size(580, 168)
        Me.panAnnulation.AutoScroll = True
        Me.TabPage2.Controls.Add(Me.panAnnulation)
        Me.tabPanels.TabPages.Add(Me.TabPage2)
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.panEditions.Name = "panEditions"
        Me.lblTitGridEditions.Name = "lblTitGridEditions"
        Me.lblTitGridEditions.Location = New System.Drawing.Point(8, 4)
        Me.lblTitGridEditions.Size = New System.Drawing.Size(460, 25)
        Me.lblTitGridEditions.Text = "Tit Grid Editions"
        Me.panEditions.Controls.Add(Me.lblTitGridEditions)
        Me.dGrid_Editions.Name = "dGrid_Editions"
        Me.dGrid_Editions.Location = New System.Drawing.Point(8, 33)
        Me.dGrid_Editions.Size = New System.Drawing.Size(460, 120)
        Me.dGrid_Editions.AutoGenerateColumns = False
        Me.dGrid_Editions.AllowUserToAddRows = False
        Me.dGrid_Editions.ReadOnly = True
        Me.Col_LblTypeEdition.Name = "Col_LblTypeEdition"
        Me.Col_LblTypeEdition.DataPropertyName = "LibelleTypeEdition"
        Me.Col_LblTypeEdition.HeaderText = "Edition"
        Me.Col_DtHeEdition.Name = "Col_DtHeEdition"
        Me.Col_DtHeEdition.DataPropertyName = "DateHeureEdition"
        Me.Col_DtHeEdition.HeaderText = "Date"
        Me.Col_Libelle.Name = "Col_Libelle"
        Me.Col_Libelle.DataPropertyName = "Libelle"
        Me.Col_Libelle.HeaderText = "Libellé"
        Me.Col_LblRelance.Name = "Col_LblRelance"
        Me.Col_LblRelance.DataPropertyName = "LibelleRelance"
        Me.Col_LblRelance.HeaderText = "Relance"
        Me.Col_CdReponse.Name = "Col_CdReponse"
        Me.Col_CdReponse.DataPropertyName = "CodeReponse"
        Me.Col_CdReponse.HeaderText = "Réponse"
        Me.dGrid_Editions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col_LblTypeEdition, Me.Col_DtHeEdition, Me.Col_Libelle, Me.Col_LblRelance, Me.Col_CdReponse})
        Me.dGrid_Editions.DataSource = Me.dBindEditions
        Me.panEditions.Controls.Add(Me.dGrid_Editions)
        Me.btnSupprimerEdition.Name = "btnSupprimerEdition"
        Me.btnSupprimerEdition.Location = New System.Drawing.Point(8, 157)
        Me.btnSupprimerEdition.Size = New System.Drawing.Size(260, 28)
        Me.btnSupprimerEdition.Text = "Supprimer"
        Me.panEditions.Controls.Add(Me.btnSupprimerEdition)
        Me.btnReeditionEdition.Name = "btnReeditionEdition"
        Me.btnReeditionEdition.Location = New System.Drawing.Point(8, 189)
        Me.btnReeditionEdition.Size = New System.Drawing.Size(260, 28)
        Me.btnReeditionEdition.Text = "Rééditer"
        Me.panEditions.Controls.Add(Me.btnReeditionEdition)
        Me.btnEditionRelance.Name = "btnEditionRelance"
        Me.btnEditionRelance.Location = New System.Drawing.Point(8, 221)
        Me.btnEditionRelance.Size = New System.Drawing.Size(260, 28)
        Me.btnEditionRelance.Text = "Relance"
        Me.panEditions.Controls.Add(Me.btnEditionRelance)
        Me.btnPrintLettreAnomalieCheque.Name = "btnPrintLettreAnomalieCheque"
        Me.btnPrintLettreAnomalieCheque.Location = New System.Drawing.Point(8, 253)
        Me.btnPrintLettreAnomalieCheque.Size = New System.Drawing.Size(260, 28)
        Me.btnPrintLettreAnomalieCheque.Text = "Lettre anomalie chèque"
        Me.panEditions.Controls.Add(Me.btnPrintLettreAnomalieCheque)
        Me.btnImprDetailTitre.Name = "btnImprDetailTitre"
        Me.btnImprDetailTitre.Location = New System.Drawing.Point(8, 285)
        Me.btnImprDetailTitre.Size = New System.Drawing.Size(260, 28)
        Me.btnImprDetailTitre.Text = "Imprimer détail titre"
        Me.panEditions.Controls.Add(Me.btnImprDetailTitre)
        Me.panEditions.Size = New System.Drawing.Size(580, 321)
        Me.panEditions.AutoScroll = True
        Me.TabPage3.Controls.Add(Me.panEditions)
        Me.tabPanels.TabPages.Add(Me.TabPage3)
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.panLivreBovins.Name = "panLivreBovins"
        Me.txtDtEditLivreBovin.Name = "txtDtEditLivreBovin"
        Me.txtDtEditLivreBovin.Location = New System.Drawing.Point(8, 4)
        Me.txtDtEditLivreBovin.Size = New System.Drawing.Size(460, 25)
        Me.txtDtEditLivreBovin.LabelText = "Date édition livre"
        Me.txtDtEditLivreBovin.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "DateEditionLivreBovin", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panLivreBovins.Controls.Add(Me.txtDtEditLivreBovin)
        Me.txtNbBovins.Name = "txtNbBovins"
        Me.txtNbBovins.Location = New System.Drawing.Point(8, 33)
        Me.txtNbBovins.Size = New System.Drawing.Size(460, 25)
        Me.txtNbBovins.LabelText = "Nombre de bovins"
        Me.txtNbBovins.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBovins", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panLivreBovins.Controls.Add(Me.txtNbBovins)
        Me.txtNbPages.Name = "txtNbPages"
        Me.txtNbPages.Location = New System.Drawing.Point(8, 62)
        Me.txtNbPages.Size = New System.Drawing.Size(460, 25)
        Me.txtNbPages.LabelText = "Nombre de pages"
        Me.txtNbPages.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombrePagesLivreBovins", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panLivreBovins.Controls.Add(Me.txtNbPages)
        Me.lblLivreBovinsNombreArrondi.Name = "lblLivreBovinsNombreArrondi"
        Me.lblLivreBovinsNombreArrondi.Location = New System.Drawing.Point(8, 91)
        Me.lblLivreBovinsNombreArrondi.Size = New System.Drawing.Size(460, 25)
        Me.lblLivreBovinsNombreArrondi.Text = "(nombre arrondi)"
        Me.panLivreBovins.Controls.Add(Me.lblLivreBovinsNombreArrondi)
        Me.Btn_Actualiser_LivreBovin.Name = "Btn_Actualiser_LivreBovin"
        Me.Btn_Actualiser_LivreBovin.Location = New System.Drawing.Point(8, 120)
        Me.Btn_Actualiser_LivreBovin.Size = New System.Drawing.Size(260, 28)
        Me.Btn_Actualiser_LivreBovin.Text = "Actualiser Livre Bovin"
        Me.panLivreBovins.Controls.Add(Me.Btn_Actualiser_LivreBovin)
        Me.panElevageVeauxBoucherie.Name = "panElevageVeauxBoucherie"
        Me.panElevageVeauxBoucherie.Location = New System.Drawing.Point(8, 152)
        Me.panElevageVeauxBoucherie.Size = New System.Drawing.Size(460, 30)
        Me.panLivreBovins.Controls.Add(Me.panElevageVeauxBoucherie)
        Me.panLivreBovins.Size = New System.Drawing.Size(580, 190)
        Me.panLivreBovins.AutoScroll = True
        Me.TabPage4.Controls.Add(Me.panLivreBovins)
        Me.tabPanels.TabPages.Add(Me.TabPage4)
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.panStatNotif.Name = "panStatNotif"
        Me.lblTitreStatNotifs.Name = "lblTitreStatNotifs"
        Me.lblTitreStatNotifs.Location = New System.Drawing.Point(8, 4)
        Me.lblTitreStatNotifs.Size = New System.Drawing.Size(460, 25)
        Me.lblTitreStatNotifs.Text = "Titre Stat Notifs"
        Me.panStatNotif.Controls.Add(Me.lblTitreStatNotifs)
        Me.panStatNotif.Controls.Add(New System.Windows.Forms.Label With {.Text = "Mouvements papier", .Location = New System.Drawing.Point(8, 36), .AutoSize = True})
        Me.Txt_NbMvtPapier.Name = "Txt_NbMvtPapier"
        Me.Txt_NbMvtPapier.Location = New System.Drawing.Point(208, 33)
        Me.Txt_NbMvtPapier.Size = New System.Drawing.Size(100, 25)
        Me.Txt_NbMvtPapier.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "NombreMouvementPapier", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panStatNotif.Controls.Add(Me.Txt_NbMvtPapier)
        Me.panStatNotif.Controls.Add(New System.Windows.Forms.Label With {.Text = "Mouvements électroniques", .Location = New System.Drawing.Point(8, 65), .AutoSize = True})
        Me.txt_NbMvtElectronique.Name = "txt_NbMvtElectronique"
        Me.txt_NbMvtElectronique.Location = New System.Drawing.Point(208, 62)
        Me.txt_NbMvtElectronique.Size = New System.Drawing.Size(100, 25)
        Me.txt_NbMvtElectronique.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "NombreMouvementElectronique", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panStatNotif.Controls.Add(Me.txt_NbMvtElectronique)
        Me.panStatNotif.Controls.Add(New System.Windows.Forms.Label With {.Text = "Mouvements ignorés", .Location = New System.Drawing.Point(8, 94), .AutoSize = True})
        Me.Txt_NbMvtIgnore.Name = "Txt_NbMvtIgnore"
        Me.Txt_NbMvtIgnore.Location = New System.Drawing.Point(208, 91)
        Me.Txt_NbMvtIgnore.Size = New System.Drawing.Size(100, 25)
        Me.Txt_NbMvtIgnore.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "NombreMouvementIgnore", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panStatNotif.Controls.Add(Me.Txt_NbMvtIgnore)
        Me.Btn_Actualiser_NotifMvt.Name = "Btn_Actualiser_NotifMvt"
        Me.Btn_Actualiser_NotifMvt.Location = New System.Drawing.Point(8, 120)
        Me.Btn_Actualiser_NotifMvt.Size = New System.Drawing.Size(260, 28)
        Me.Btn_Actualiser_NotifMvt.Text = "Actualiser Notif Mvt"
        Me.panStatNotif.Controls.Add(Me.Btn_Actualiser_NotifMvt)
        Me.panStatNotif.Size = New System.Drawing.Size(580, 156)
        Me.panStatNotif.AutoScroll = True
        Me.TabPage5.Controls.Add(Me.panStatNotif)
        Me.tabPanels.TabPages.Add(Me.TabPage5)
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.panRemise.Name = "panRemise"
        Me.panRemise.Controls.Add(New System.Windows.Forms.Label With {.Text = "Quantité remisée", .Location = New System.Drawing.Point(8, 7), .AutoSize = True})
        Me.txtQuantiteRemise.Name = "txtQuantiteRemise"
        Me.txtQuantiteRemise.Location = New System.Drawing.Point(208, 4)
        Me.txtQuantiteRemise.Size = New System.Drawing.Size(100, 25)
        Me.txtQuantiteRemise.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindArticle, "Quantite", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panRemise.Controls.Add(Me.txtQuantiteRemise)
        Me.panRemise.Size = New System.Drawing.Size(580, 37)
        Me.panRemise.AutoScroll = True
        Me.TabPage6.Controls.Add(Me.panRemise)
        Me.tabPanels.TabPages.Add(Me.TabPage6)
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.panRemboursementN98.Name = "panRemboursementN98"
        Me.lblStockN98.Name = "lblStockN98"
        Me.lblStockN98.Location = New System.Drawing.Point(8, 4)
        Me.lblStockN98.Size = New System.Drawing.Size(460, 25)
        Me.lblStockN98.Text = "Stock N98"
        Me.panRemboursementN98.Controls.Add(Me.lblStockN98)
        Me.panRemboursementN98.Controls.Add(New System.Windows.Forms.Label With {.Text = "Stock N98", .Location = New System.Drawing.Point(8, 36), .AutoSize = True})
        Me.dtxtStockN98.Name = "dtxtStockN98"
        Me.dtxtStockN98.Location = New System.Drawing.Point(208, 33)
        Me.dtxtStockN98.Size = New System.Drawing.Size(100, 25)
        Me.dtxtStockN98.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreTotalN98", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panRemboursementN98.Controls.Add(Me.dtxtStockN98)
        Me.panRemboursementN98.Controls.Add(New System.Windows.Forms.Label With {.Text = "Franchise", .Location = New System.Drawing.Point(8, 65), .AutoSize = True})
        Me.dtxtFranchise.Name = "dtxtFranchise"
        Me.dtxtFranchise.Location = New System.Drawing.Point(208, 62)
        Me.dtxtFranchise.Size = New System.Drawing.Size(100, 25)
        Me.panRemboursementN98.Controls.Add(Me.dtxtFranchise)
        Me.panRemboursementN98.Controls.Add(New System.Windows.Forms.Label With {.Text = "Stock remboursé", .Location = New System.Drawing.Point(8, 94), .AutoSize = True})
        Me.dtxtStockN98Rembourse.Name = "dtxtStockN98Rembourse"
        Me.dtxtStockN98Rembourse.Location = New System.Drawing.Point(208, 91)
        Me.dtxtStockN98Rembourse.Size = New System.Drawing.Size(100, 25)
        Me.panRemboursementN98.Controls.Add(Me.dtxtStockN98Rembourse)
        Me.btnRechargerStockN98.Name = "btnRechargerStockN98"
        Me.btnRechargerStockN98.Location = New System.Drawing.Point(8, 120)
        Me.btnRechargerStockN98.Size = New System.Drawing.Size(260, 28)
        Me.btnRechargerStockN98.Text = "Recharger Stock N98"
        Me.panRemboursementN98.Controls.Add(Me.btnRechargerStockN98)
        Me.panRemboursementN98.Size = New System.Drawing.Size(580, 156)
        Me.panRemboursementN98.AutoScroll = True
        Me.TabPage7.Controls.Add(Me.panRemboursementN98)
        Me.tabPanels.TabPages.Add(Me.TabPage7)
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.panCvoBovins.Name = "panCvoBovins"
        Me.lblTitreCvoBovins.Name = "lblTitreCvoBovins"
        Me.lblTitreCvoBovins.Location = New System.Drawing.Point(8, 4)
        Me.lblTitreCvoBovins.Size = New System.Drawing.Size(460, 25)
        Me.lblTitreCvoBovins.Text = "Titre Cvo Bovins"
        Me.panCvoBovins.Controls.Add(Me.lblTitreCvoBovins)
        Me.panCvoBovins.Controls.Add(New System.Windows.Forms.Label With {.Text = "UBE vaches", .Location = New System.Drawing.Point(8, 36), .AutoSize = True})
        Me.dtxtUbeVache.Name = "dtxtUbeVache"
        Me.dtxtUbeVache.Location = New System.Drawing.Point(208, 33)
        Me.dtxtUbeVache.Size = New System.Drawing.Size(100, 25)
        Me.dtxtUbeVache.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "UbeVache", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panCvoBovins.Controls.Add(Me.dtxtUbeVache)
        Me.panCvoBovins.Controls.Add(New System.Windows.Forms.Label With {.Text = "UBE autres bovins", .Location = New System.Drawing.Point(8, 65), .AutoSize = True})
        Me.dtxtUbeAutresBovins.Name = "dtxtUbeAutresBovins"
        Me.dtxtUbeAutresBovins.Location = New System.Drawing.Point(208, 62)
        Me.dtxtUbeAutresBovins.Size = New System.Drawing.Size(100, 25)
        Me.dtxtUbeAutresBovins.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "UbeAutreBovins", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panCvoBovins.Controls.Add(Me.dtxtUbeAutresBovins)
        Me.panCvoBovins.Controls.Add(New System.Windows.Forms.Label With {.Text = "UBE bovins", .Location = New System.Drawing.Point(8, 94), .AutoSize = True})
        Me.dtxtUbeBovins.Name = "dtxtUbeBovins"
        Me.dtxtUbeBovins.Location = New System.Drawing.Point(208, 91)
        Me.dtxtUbeBovins.Size = New System.Drawing.Size(100, 25)
        Me.dtxtUbeBovins.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "UbeTotalBovins", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.panCvoBovins.Controls.Add(Me.dtxtUbeBovins)
        Me.ckAvecCvoBovins.Name = "ckAvecCvoBovins"
        Me.ckAvecCvoBovins.Location = New System.Drawing.Point(8, 120)
        Me.ckAvecCvoBovins.Size = New System.Drawing.Size(300, 25)
        Me.ckAvecCvoBovins.Text = "Avec C.V.O bovins"
        Me.ckAvecCvoBovins.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindCotisation, "AvecCvoBovins", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panCvoBovins.Controls.Add(Me.ckAvecCvoBovins)
        Me.btnRechargerCvoBovins.Name = "btnRechargerCvoBovins"
        Me.btnRechargerCvoBovins.Location = New System.Drawing.Point(8, 149)
        Me.btnRechargerCvoBovins.Size = New System.Drawing.Size(260, 28)
        Me.btnRechargerCvoBovins.Text = "Recharger Cvo Bovins"
        Me.panCvoBovins.Controls.Add(Me.btnRechargerCvoBovins)
        Me.lblTxtMontantCvoBovinHT.Name = "lblTxtMontantCvoBovinHT"
        Me.lblTxtMontantCvoBovinHT.Location = New System.Drawing.Point(8, 181)
        Me.lblTxtMontantCvoBovinHT.Size = New System.Drawing.Size(460, 25)
        Me.lblTxtMontantCvoBovinHT.LabelText = "Montant C.V.O HT"
        Me.panCvoBovins.Controls.Add(Me.lblTxtMontantCvoBovinHT)
        Me.lblTxtMontantForfaitCvoBovinHT.Name = "lblTxtMontantForfaitCvoBovinHT"
        Me.lblTxtMontantForfaitCvoBovinHT.Location = New System.Drawing.Point(8, 210)
        Me.lblTxtMontantForfaitCvoBovinHT.Size = New System.Drawing.Size(460, 25)
        Me.lblTxtMontantForfaitCvoBovinHT.LabelText = "Forfait C.V.O HT"
        Me.panCvoBovins.Controls.Add(Me.lblTxtMontantForfaitCvoBovinHT)
        Me.radCvoBovin.Name = "radCvoBovin"
        Me.radCvoBovin.Location = New System.Drawing.Point(8, 239)
        Me.radCvoBovin.Size = New System.Drawing.Size(200, 25)
        Me.radCvoBovin.Text = "C.V.O calculée"
        Me.panCvoBovins.Controls.Add(Me.radCvoBovin)
        Me.radCvoBovinForfait.Name = "radCvoBovinForfait"
        Me.radCvoBovinForfait.Location = New System.Drawing.Point(8, 268)
        Me.radCvoBovinForfait.Size = New System.Drawing.Size(200, 25)
        Me.radCvoBovinForfait.Text = "Forfait C.V.O"
        Me.panCvoBovins.Controls.Add(Me.radCvoBovinForfait)
        Me.lblMessageCVOForfaitBovin.Name = "lblMessageCVOForfaitBovin"
        Me.lblMessageCVOForfaitBovin.Location = New System.Drawing.Point(8, 297)
        Me.lblMessageCVOForfaitBovin.Size = New System.Drawing.Size(460, 36)
        Me.lblMessageCVOForfaitBovin.Text = "Message CVOForfait Bovin"
        Me.panCvoBovins.Controls.Add(Me.lblMessageCVOForfaitBovin)
        Me.panCvoBovins.Size = New System.Drawing.Size(580, 250)
        Me.panCvoBovins.AutoScroll = True
        Me.TabPage8.Controls.Add(Me.panCvoBovins)
        Me.tabPanels.TabPages.Add(Me.TabPage8)
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.panCvoForfaitBovin.Name = "panCvoForfaitBovin"
        Me.panCvoForfaitBovin.Controls.Add(New System.Windows.Forms.Label With {.Text = "Forfait C.V.O bovins", .Location = New System.Drawing.Point(8, 4), .AutoSize = True})
        Me.panCvoForfaitBovin.Size = New System.Drawing.Size(580, 34)
        Me.panCvoForfaitBovin.AutoScroll = True
        Me.TabPage9.Controls.Add(Me.panCvoForfaitBovin)
        Me.tabPanels.TabPages.Add(Me.TabPage9)
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.panForfaitElevageOC.Name = "panForfaitElevageOC"
        Me.lblExplicationForfaitOC.Name = "lblExplicationForfaitOC"
        Me.lblExplicationForfaitOC.Location = New System.Drawing.Point(8, 4)
        Me.lblExplicationForfaitOC.Size = New System.Drawing.Size(460, 48)
        Me.lblExplicationForfaitOC.Text = "Explication Forfait OC"
        Me.panForfaitElevageOC.Controls.Add(Me.lblExplicationForfaitOC)
        Me.panForfaitElevageOC.Size = New System.Drawing.Size(580, 60)
        Me.panForfaitElevageOC.AutoScroll = True
        Me.TabPage10.Controls.Add(Me.panForfaitElevageOC)
        Me.tabPanels.TabPages.Add(Me.TabPage10)
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.panCvoOvins.Name = "panCvoOvins"
        Me.lblCvoOvins.Name = "lblCvoOvins"
        Me.lblCvoOvins.Location = New System.Drawing.Point(8, 4)
        Me.lblCvoOvins.Size = New System.Drawing.Size(460, 25)
        Me.lblCvoOvins.Text = "Cvo Ovins"
        Me.panCvoOvins.Controls.Add(Me.lblCvoOvins)
        Me.lblTitreOvinsRepro.Name = "lblTitreOvinsRepro"
        Me.lblTitreOvinsRepro.Location = New System.Drawing.Point(8, 33)
        Me.lblTitreOvinsRepro.Size = New System.Drawing.Size(460, 25)
        Me.lblTitreOvinsRepro.Text = "Titre Ovins Repro"
        Me.panCvoOvins.Controls.Add(Me.lblTitreOvinsRepro)
        Me.panCvoOvins.Controls.Add(New System.Windows.Forms.Label With {.Text = "Lait", .Location = New System.Drawing.Point(8, 65), .AutoSize = True})
        Me.txtOvinReproLait.Name = "txtOvinReproLait"
        Me.txtOvinReproLait.Location = New System.Drawing.Point(208, 62)
        Me.txtOvinReproLait.Size = New System.Drawing.Size(100, 25)
        Me.txtOvinReproLait.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "OvinsLaitReproducteurs", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panCvoOvins.Controls.Add(Me.txtOvinReproLait)
        Me.panCvoOvins.Controls.Add(New System.Windows.Forms.Label With {.Text = "Viande", .Location = New System.Drawing.Point(8, 94), .AutoSize = True})
        Me.txtOvinReproViande.Name = "txtOvinReproViande"
        Me.txtOvinReproViande.Location = New System.Drawing.Point(208, 91)
        Me.txtOvinReproViande.Size = New System.Drawing.Size(100, 25)
        Me.txtOvinReproViande.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "OvinsViandeReproducteurs", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panCvoOvins.Controls.Add(Me.txtOvinReproViande)
        Me.panCvoOvins.Controls.Add(New System.Windows.Forms.Label With {.Text = "Total", .Location = New System.Drawing.Point(8, 123), .AutoSize = True})
        Me.txtTotalOvinRepro.Name = "txtTotalOvinRepro"
        Me.txtTotalOvinRepro.Location = New System.Drawing.Point(208, 120)
        Me.txtTotalOvinRepro.Size = New System.Drawing.Size(100, 25)
        Me.txtTotalOvinRepro.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "TotalOvinsReproducteurs", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.panCvoOvins.Controls.Add(Me.txtTotalOvinRepro)
        Me.lblValeurUBEOvinRepro.Name = "lblValeurUBEOvinRepro"
        Me.lblValeurUBEOvinRepro.Location = New System.Drawing.Point(8, 149)
        Me.lblValeurUBEOvinRepro.Size = New System.Drawing.Size(460, 25)
        Me.lblValeurUBEOvinRepro.Text = "Valeur UBEOvin Repro"
        Me.panCvoOvins.Controls.Add(Me.lblValeurUBEOvinRepro)
        Me.panCvoOvins.Controls.Add(New System.Windows.Forms.Label With {.Text = "UBE", .Location = New System.Drawing.Point(8, 181), .AutoSize = True})
        Me.txtUbeOvinRepro.Name = "txtUbeOvinRepro"
        Me.txtUbeOvinRepro.Location = New System.Drawing.Point(208, 178)
        Me.txtUbeOvinRepro.Size = New System.Drawing.Size(100, 25)
        Me.txtUbeOvinRepro.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "UbeOvinsReproducteurs", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.panCvoOvins.Controls.Add(Me.txtUbeOvinRepro)
        Me.lblTitreOvinsEngr.Name = "lblTitreOvinsEngr"
        Me.lblTitreOvinsEngr.Location = New System.Drawing.Point(8, 207)
        Me.lblTitreOvinsEngr.Size = New System.Drawing.Size(460, 25)
        Me.lblTitreOvinsEngr.Text = "Titre Ovins Engr"
        Me.panCvoOvins.Controls.Add(Me.lblTitreOvinsEngr)
        Me.panCvoOvins.Controls.Add(New System.Windows.Forms.Label With {.Text = "Engraissés", .Location = New System.Drawing.Point(8, 239), .AutoSize = True})
        Me.txtOvinsEngr.Name = "txtOvinsEngr"
        Me.txtOvinsEngr.Location = New System.Drawing.Point(208, 236)
        Me.txtOvinsEngr.Size = New System.Drawing.Size(100, 25)
        Me.txtOvinsEngr.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "OvinsEngraissesAnneePassee", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panCvoOvins.Controls.Add(Me.txtOvinsEngr)
        Me.panCvoOvins.Controls.Add(New System.Windows.Forms.Label With {.Text = "Total", .Location = New System.Drawing.Point(8, 268), .AutoSize = True})
        Me.txtTotalOvinsEngr.Name = "txtTotalOvinsEngr"
        Me.txtTotalOvinsEngr.Location = New System.Drawing.Point(208, 265)
        Me.txtTotalOvinsEngr.Size = New System.Drawing.Size(100, 25)
        Me.txtTotalOvinsEngr.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "OvinsEngraissesAnneePassee", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.panCvoOvins.Controls.Add(Me.txtTotalOvinsEngr)
        Me.lblValeurUBEOvinEngr.Name = "lblValeurUBEOvinEngr"
        Me.lblValeurUBEOvinEngr.Location = New System.Drawing.Point(8, 294)
        Me.lblValeurUBEOvinEngr.Size = New System.Drawing.Size(460, 25)
        Me.lblValeurUBEOvinEngr.Text = "Valeur UBEOvin Engr"
        Me.panCvoOvins.Controls.Add(Me.lblValeurUBEOvinEngr)
        Me.panCvoOvins.Controls.Add(New System.Windows.Forms.Label With {.Text = "UBE", .Location = New System.Drawing.Point(8, 326), .AutoSize = True})
        Me.txtUbeOvinsEngr.Name = "txtUbeOvinsEngr"
        Me.txtUbeOvinsEngr.Location = New System.Drawing.Point(208, 323)
        Me.txtUbeOvinsEngr.Size = New System.Drawing.Size(100, 25)
        Me.txtUbeOvinsEngr.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "UbeOvinsEngraissement", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.panCvoOvins.Controls.Add(Me.txtUbeOvinsEngr)
        Me.panCvoOvins.Size = New System.Drawing.Size(580, 250)
        Me.panCvoOvins.AutoScroll = True
        Me.TabPage11.Controls.Add(Me.panCvoOvins)
        Me.tabPanels.TabPages.Add(Me.TabPage11)
        Me.TabPage12 = New System.Windows.Forms.TabPage()
        Me.panCvoCaprins.Name = "panCvoCaprins"
        Me.lblCvoCaprins.Name = "lblCvoCaprins"
        Me.lblCvoCaprins.Location = New System.Drawing.Point(8, 4)
        Me.lblCvoCaprins.Size = New System.Drawing.Size(460, 25)
        Me.lblCvoCaprins.Text = "Cvo Caprins"
        Me.panCvoCaprins.Controls.Add(Me.lblCvoCaprins)
        Me.lblTitreCaprinsRepro.Name = "lblTitreCaprinsRepro"
        Me.lblTitreCaprinsRepro.Location = New System.Drawing.Point(8, 33)
        Me.lblTitreCaprinsRepro.Size = New System.Drawing.Size(460, 25)
        Me.lblTitreCaprinsRepro.Text = "Titre Caprins Repro"
        Me.panCvoCaprins.Controls.Add(Me.lblTitreCaprinsRepro)
        Me.panCvoCaprins.Controls.Add(New System.Windows.Forms.Label With {.Text = "Lait", .Location = New System.Drawing.Point(8, 65), .AutoSize = True})
        Me.txtCaprinReproLait.Name = "txtCaprinReproLait"
        Me.txtCaprinReproLait.Location = New System.Drawing.Point(208, 62)
        Me.txtCaprinReproLait.Size = New System.Drawing.Size(100, 25)
        Me.txtCaprinReproLait.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "CaprinsLaitReproducteurs", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panCvoCaprins.Controls.Add(Me.txtCaprinReproLait)
        Me.panCvoCaprins.Controls.Add(New System.Windows.Forms.Label With {.Text = "Viande", .Location = New System.Drawing.Point(8, 94), .AutoSize = True})
        Me.txtCaprinReproViande.Name = "txtCaprinReproViande"
        Me.txtCaprinReproViande.Location = New System.Drawing.Point(208, 91)
        Me.txtCaprinReproViande.Size = New System.Drawing.Size(100, 25)
        Me.txtCaprinReproViande.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "CaprinsViandeReproducteurs", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panCvoCaprins.Controls.Add(Me.txtCaprinReproViande)
        Me.panCvoCaprins.Controls.Add(New System.Windows.Forms.Label With {.Text = "Total", .Location = New System.Drawing.Point(8, 123), .AutoSize = True})
        Me.txtTotalCaprinRepro.Name = "txtTotalCaprinRepro"
        Me.txtTotalCaprinRepro.Location = New System.Drawing.Point(208, 120)
        Me.txtTotalCaprinRepro.Size = New System.Drawing.Size(100, 25)
        Me.txtTotalCaprinRepro.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "TotalCaprinsReproducteurs", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.panCvoCaprins.Controls.Add(Me.txtTotalCaprinRepro)
        Me.lblValeurUBECaprinRepro.Name = "lblValeurUBECaprinRepro"
        Me.lblValeurUBECaprinRepro.Location = New System.Drawing.Point(8, 149)
        Me.lblValeurUBECaprinRepro.Size = New System.Drawing.Size(460, 25)
        Me.lblValeurUBECaprinRepro.Text = "Valeur UBECaprin Repro"
        Me.panCvoCaprins.Controls.Add(Me.lblValeurUBECaprinRepro)
        Me.panCvoCaprins.Controls.Add(New System.Windows.Forms.Label With {.Text = "UBE", .Location = New System.Drawing.Point(8, 181), .AutoSize = True})
        Me.txtUbeCaprinRepro.Name = "txtUbeCaprinRepro"
        Me.txtUbeCaprinRepro.Location = New System.Drawing.Point(208, 178)
        Me.txtUbeCaprinRepro.Size = New System.Drawing.Size(100, 25)
        Me.txtUbeCaprinRepro.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "UbeCaprinsReproducteurs", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.panCvoCaprins.Controls.Add(Me.txtUbeCaprinRepro)
        Me.lblTitreCaprinsEngr.Name = "lblTitreCaprinsEngr"
        Me.lblTitreCaprinsEngr.Location = New System.Drawing.Point(8, 207)
        Me.lblTitreCaprinsEngr.Size = New System.Drawing.Size(460, 25)
        Me.lblTitreCaprinsEngr.Text = "Titre Caprins Engr"
        Me.panCvoCaprins.Controls.Add(Me.lblTitreCaprinsEngr)
        Me.panCvoCaprins.Controls.Add(New System.Windows.Forms.Label With {.Text = "Engraissés", .Location = New System.Drawing.Point(8, 239), .AutoSize = True})
        Me.txtCaprinsEngr.Name = "txtCaprinsEngr"
        Me.txtCaprinsEngr.Location = New System.Drawing.Point(208, 236)
        Me.txtCaprinsEngr.Size = New System.Drawing.Size(100, 25)
        Me.txtCaprinsEngr.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "CaprinsEngraissesAnneePassee", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panCvoCaprins.Controls.Add(Me.txtCaprinsEngr)
        Me.panCvoCaprins.Controls.Add(New System.Windows.Forms.Label With {.Text = "Total", .Location = New System.Drawing.Point(8, 268), .AutoSize = True})
        Me.txtTotalCaprinsEngr.Name = "txtTotalCaprinsEngr"
        Me.txtTotalCaprinsEngr.Location = New System.Drawing.Point(208, 265)
        Me.txtTotalCaprinsEngr.Size = New System.Drawing.Size(100, 25)
        Me.txtTotalCaprinsEngr.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "CaprinsEngraissesAnneePassee", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.panCvoCaprins.Controls.Add(Me.txtTotalCaprinsEngr)
        Me.lblValeurUBECaprinEngr.Name = "lblValeurUBECaprinEngr"
        Me.lblValeurUBECaprinEngr.Location = New System.Drawing.Point(8, 294)
        Me.lblValeurUBECaprinEngr.Size = New System.Drawing.Size(460, 25)
        Me.lblValeurUBECaprinEngr.Text = "Valeur UBECaprin Engr"
        Me.panCvoCaprins.Controls.Add(Me.lblValeurUBECaprinEngr)
        Me.panCvoCaprins.Controls.Add(New System.Windows.Forms.Label With {.Text = "UBE", .Location = New System.Drawing.Point(8, 326), .AutoSize = True})
        Me.txtUbeCaprinsEngr.Name = "txtUbeCaprinsEngr"
        Me.txtUbeCaprinsEngr.Location = New System.Drawing.Point(208, 323)
        Me.txtUbeCaprinsEngr.Size = New System.Drawing.Size(100, 25)
        Me.txtUbeCaprinsEngr.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "UbeCaprinsEngraissement", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.panCvoCaprins.Controls.Add(Me.txtUbeCaprinsEngr)
        Me.panCvoCaprins.Size = New System.Drawing.Size(580, 250)
        Me.panCvoCaprins.AutoScroll = True
        Me.TabPage12.Controls.Add(Me.panCvoCaprins)
        Me.tabPanels.TabPages.Add(Me.TabPage12)
        Me.TabPage13 = New System.Windows.Forms.TabPage()
        Me.panCvoForfaitOC.Name = "panCvoForfaitOC"
        Me.ckAvecCvoOvinsCaprins.Name = "ckAvecCvoOvinsCaprins"
        Me.ckAvecCvoOvinsCaprins.Location = New System.Drawing.Point(8, 4)
        Me.ckAvecCvoOvinsCaprins.Size = New System.Drawing.Size(300, 25)
        Me.ckAvecCvoOvinsCaprins.Text = "Forfait C.V.O O/C"
        Me.ckAvecCvoOvinsCaprins.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindCotisation, "AvecForfaitCvoOC", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panCvoForfaitOC.Controls.Add(Me.ckAvecCvoOvinsCaprins)
        Me.btnRechargerCvoOC.Name = "btnRechargerCvoOC"
        Me.btnRechargerCvoOC.Location = New System.Drawing.Point(8, 33)
        Me.btnRechargerCvoOC.Size = New System.Drawing.Size(260, 28)
        Me.btnRechargerCvoOC.Text = "Recharger Cvo OC"
        Me.panCvoForfaitOC.Controls.Add(Me.btnRechargerCvoOC)
        Me.btnAppliquerCvoForfaitOC.Name = "btnAppliquerCvoForfaitOC"
        Me.btnAppliquerCvoForfaitOC.Location = New System.Drawing.Point(8, 65)
        Me.btnAppliquerCvoForfaitOC.Size = New System.Drawing.Size(260, 28)
        Me.btnAppliquerCvoForfaitOC.Text = "Appliquer Cvo Forfait OC"
        Me.panCvoForfaitOC.Controls.Add(Me.btnAppliquerCvoForfaitOC)
        Me.panCvoForfaitOC.Size = New System.Drawing.Size(580, 101)
        Me.panCvoForfaitOC.AutoScroll = True
        Me.TabPage13.Controls.Add(Me.panCvoForfaitOC)
        Me.tabPanels.TabPages.Add(Me.TabPage13)
        Me.TabPage14 = New System.Windows.Forms.TabPage()
        Me.panCvoForfaitOC_2015.Name = "panCvoForfaitOC_2015"
        Me.ckAvecCvoOvinsCaprins2015.Name = "ckAvecCvoOvinsCaprins2015"
        Me.ckAvecCvoOvinsCaprins2015.Location = New System.Drawing.Point(8, 4)
        Me.ckAvecCvoOvinsCaprins2015.Size = New System.Drawing.Size(300, 25)
        Me.ckAvecCvoOvinsCaprins2015.Text = "Forfait C.V.O O/C"
        Me.ckAvecCvoOvinsCaprins2015.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindCotisation, "AvecNewForfaitCvoOC", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panCvoForfaitOC_2015.Controls.Add(Me.ckAvecCvoOvinsCaprins2015)
        Me.btn_ReloadRecensement.Name = "btn_ReloadRecensement"
        Me.btn_ReloadRecensement.Location = New System.Drawing.Point(8, 33)
        Me.btn_ReloadRecensement.Size = New System.Drawing.Size(260, 28)
        Me.btn_ReloadRecensement.Text = "Reload Recensement"
        Me.panCvoForfaitOC_2015.Controls.Add(Me.btn_ReloadRecensement)
        Me.lblMessageCVOForfaitOvinsCaprins.Name = "lblMessageCVOForfaitOvinsCaprins"
        Me.lblMessageCVOForfaitOvinsCaprins.Location = New System.Drawing.Point(8, 65)
        Me.lblMessageCVOForfaitOvinsCaprins.Size = New System.Drawing.Size(460, 36)
        Me.lblMessageCVOForfaitOvinsCaprins.Text = "Message CVOForfait Ovins Caprins"
        Me.panCvoForfaitOC_2015.Controls.Add(Me.lblMessageCVOForfaitOvinsCaprins)
        Me.panCvoForfaitOC_2015.Size = New System.Drawing.Size(580, 109)
        Me.panCvoForfaitOC_2015.AutoScroll = True
        Me.TabPage14.Controls.Add(Me.panCvoForfaitOC_2015)
        Me.tabPanels.TabPages.Add(Me.TabPage14)
        Me.TabPage15 = New System.Windows.Forms.TabPage()
        Me.panNbBovinsSuiviAPCA.Name = "panNbBovinsSuiviAPCA"
        Me.txtNbBovinSuiviAPCA.Name = "txtNbBovinSuiviAPCA"
        Me.txtNbBovinSuiviAPCA.Location = New System.Drawing.Point(8, 4)
        Me.txtNbBovinSuiviAPCA.Size = New System.Drawing.Size(460, 25)
        Me.txtNbBovinSuiviAPCA.LabelText = "Nombre de bovins (Suivi APCA)"
        Me.txtNbBovinSuiviAPCA.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBovins", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panNbBovinsSuiviAPCA.Controls.Add(Me.txtNbBovinSuiviAPCA)
        Me.lblSuiviNombreArrondi.Name = "lblSuiviNombreArrondi"
        Me.lblSuiviNombreArrondi.Location = New System.Drawing.Point(8, 33)
        Me.lblSuiviNombreArrondi.Size = New System.Drawing.Size(460, 25)
        Me.lblSuiviNombreArrondi.Text = "(nombre arrondi)"
        Me.panNbBovinsSuiviAPCA.Controls.Add(Me.lblSuiviNombreArrondi)
        Me.btnRechargerSuiviAPCA.Name = "btnRechargerSuiviAPCA"
        Me.btnRechargerSuiviAPCA.Location = New System.Drawing.Point(8, 62)
        Me.btnRechargerSuiviAPCA.Size = New System.Drawing.Size(260, 28)
        Me.btnRechargerSuiviAPCA.Text = "Recharger Suivi APCA"
        Me.panNbBovinsSuiviAPCA.Controls.Add(Me.btnRechargerSuiviAPCA)
        Me.panNbBovinsSuiviAPCA.Size = New System.Drawing.Size(580, 98)
        Me.panNbBovinsSuiviAPCA.AutoScroll = True
        Me.TabPage15.Controls.Add(Me.panNbBovinsSuiviAPCA)
        Me.tabPanels.TabPages.Add(Me.TabPage15)
        Me.TabPage16 = New System.Windows.Forms.TabPage()
        Me.panForfNotElec.Name = "panForfNotElec"
        Me.lblDtAboInternet.Name = "lblDtAboInternet"
        Me.lblDtAboInternet.Location = New System.Drawing.Point(8, 4)
        Me.lblDtAboInternet.Size = New System.Drawing.Size(460, 25)
        Me.lblDtAboInternet.LabelText = "Abonnements au"
        Me.panForfNotElec.Controls.Add(Me.lblDtAboInternet)
        Me.ckEstElevageBovin.Name = "ckEstElevageBovin"
        Me.ckEstElevageBovin.Location = New System.Drawing.Point(8, 33)
        Me.ckEstElevageBovin.Size = New System.Drawing.Size(300, 25)
        Me.ckEstElevageBovin.Text = "Est-Elevage bovin"
        Me.ckEstElevageBovin.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindCotisation, "EstAbonneEstElevageBovin", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panForfNotElec.Controls.Add(Me.ckEstElevageBovin)
        Me.ckEstElevageOvin.Name = "ckEstElevageOvin"
        Me.ckEstElevageOvin.Location = New System.Drawing.Point(8, 62)
        Me.ckEstElevageOvin.Size = New System.Drawing.Size(300, 25)
        Me.ckEstElevageOvin.Text = "Est-Elevage ovin"
        Me.ckEstElevageOvin.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindCotisation, "EstAbonneEstElevageOvin", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panForfNotElec.Controls.Add(Me.ckEstElevageOvin)
        Me.ckSiteNeutreBovin.Name = "ckSiteNeutreBovin"
        Me.ckSiteNeutreBovin.Location = New System.Drawing.Point(8, 91)
        Me.ckSiteNeutreBovin.Size = New System.Drawing.Size(300, 25)
        Me.ckSiteNeutreBovin.Text = "Site neutre bovin"
        Me.ckSiteNeutreBovin.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindCotisation, "EstAbonneSiteNeutreBovin", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panForfNotElec.Controls.Add(Me.ckSiteNeutreBovin)
        Me.ckSiteNeutreOvin.Name = "ckSiteNeutreOvin"
        Me.ckSiteNeutreOvin.Location = New System.Drawing.Point(8, 120)
        Me.ckSiteNeutreOvin.Size = New System.Drawing.Size(300, 25)
        Me.ckSiteNeutreOvin.Text = "Site neutre ovin"
        Me.ckSiteNeutreOvin.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindCotisation, "EstAbonneSiteNeutreOvin", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panForfNotElec.Controls.Add(Me.ckSiteNeutreOvin)
        Me.ckLogicielFTP.Name = "ckLogicielFTP"
        Me.ckLogicielFTP.Location = New System.Drawing.Point(8, 149)
        Me.ckLogicielFTP.Size = New System.Drawing.Size(300, 25)
        Me.ckLogicielFTP.Text = "Logiciel FTP"
        Me.ckLogicielFTP.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindCotisation, "EstAbonneFtp", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panForfNotElec.Controls.Add(Me.ckLogicielFTP)
        Me.btnRechargerForfaitNotifElect.Name = "btnRechargerForfaitNotifElect"
        Me.btnRechargerForfaitNotifElect.Location = New System.Drawing.Point(8, 178)
        Me.btnRechargerForfaitNotifElect.Size = New System.Drawing.Size(260, 28)
        Me.btnRechargerForfaitNotifElect.Text = "Recharger Forfait Notif Elect"
        Me.panForfNotElec.Controls.Add(Me.btnRechargerForfaitNotifElect)
        Me.dGridNotifAboNotifElec.Name = "dGridNotifAboNotifElec"
        Me.dGridNotifAboNotifElec.Location = New System.Drawing.Point(8, 210)
        Me.dGridNotifAboNotifElec.Size = New System.Drawing.Size(460, 120)
        Me.dGridNotifAboNotifElec.AutoGenerateColumns = False
        Me.dGridNotifAboNotifElec.AllowUserToAddRows = False
        Me.dGridNotifAboNotifElec.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "LibelleService"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Service"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "DateDebut"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Début"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "DateFin"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Fin"
        Me.dGridNotifAboNotifElec.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3})
        Me.dGridNotifAboNotifElec.DataSource = Me.dBindServiceNotifElec
        Me.panForfNotElec.Controls.Add(Me.dGridNotifAboNotifElec)
        Me.panForfNotElec.Size = New System.Drawing.Size(580, 250)
        Me.panForfNotElec.AutoScroll = True
        Me.TabPage16.Controls.Add(Me.panForfNotElec)
        Me.tabPanels.TabPages.Add(Me.TabPage16)
        Me.TabPage17 = New System.Windows.Forms.TabPage()
        Me.panCotisCPB.Name = "panCotisCPB"
        Me.lblContratCpb.Name = "lblContratCpb"
        Me.lblContratCpb.Location = New System.Drawing.Point(8, 4)
        Me.lblContratCpb.Size = New System.Drawing.Size(460, 25)
        Me.lblContratCpb.Text = "Contrats CPB"
        Me.panCotisCPB.Controls.Add(Me.lblContratCpb)
        Me.dgwContratCpb.Name = "dgwContratCpb"
        Me.dgwContratCpb.Location = New System.Drawing.Point(8, 33)
        Me.dgwContratCpb.Size = New System.Drawing.Size(460, 120)
        Me.dgwContratCpb.AutoGenerateColumns = False
        Me.dgwContratCpb.AllowUserToAddRows = False
        Me.dgwContratCpb.ReadOnly = True
        Me.CodeRace.Name = "CodeRace"
        Me.CodeRace.DataPropertyName = "CodeRace"
        Me.CodeRace.HeaderText = "Race"
        Me.DateDebutContrat.Name = "DateDebutContrat"
        Me.DateDebutContrat.DataPropertyName = "DateDebutContrat"
        Me.DateDebutContrat.HeaderText = "Début"
        Me.DateFinContrat.Name = "DateFinContrat"
        Me.DateFinContrat.DataPropertyName = "DateFinContrat"
        Me.DateFinContrat.HeaderText = "Fin"
        Me.dgwContratCpb.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodeRace, Me.DateDebutContrat, Me.DateFinContrat})
        Me.dgwContratCpb.DataSource = Me.dBindContratCpb
        Me.panCotisCPB.Controls.Add(Me.dgwContratCpb)
        Me.panCotisCPB.Size = New System.Drawing.Size(580, 161)
        Me.panCotisCPB.AutoScroll = True
        Me.TabPage17.Controls.Add(Me.panCotisCPB)
        Me.tabPanels.TabPages.Add(Me.TabPage17)
        Me.TabPage18 = New System.Windows.Forms.TabPage()
        Me.panFacturationVeauxCPB.Name = "panFacturationVeauxCPB"
        Me.lblTitFacturationVeauxCPB.Name = "lblTitFacturationVeauxCPB"
        Me.lblTitFacturationVeauxCPB.Location = New System.Drawing.Point(8, 4)
        Me.lblTitFacturationVeauxCPB.Size = New System.Drawing.Size(460, 25)
        Me.lblTitFacturationVeauxCPB.Text = "Tit Facturation Veaux CPB"
        Me.panFacturationVeauxCPB.Controls.Add(Me.lblTitFacturationVeauxCPB)
        Me.txtNbFactVeauxCPB.Name = "txtNbFactVeauxCPB"
        Me.txtNbFactVeauxCPB.Location = New System.Drawing.Point(8, 33)
        Me.txtNbFactVeauxCPB.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactVeauxCPB.LabelText = "Nombre de veaux CPB"
        Me.txtNbFactVeauxCPB.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreVeauxCPB", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panFacturationVeauxCPB.Controls.Add(Me.txtNbFactVeauxCPB)
        Me.btnReloadVeauxCPB.Name = "btnReloadVeauxCPB"
        Me.btnReloadVeauxCPB.Location = New System.Drawing.Point(8, 62)
        Me.btnReloadVeauxCPB.Size = New System.Drawing.Size(260, 28)
        Me.btnReloadVeauxCPB.Text = "Reload Veaux CPB"
        Me.panFacturationVeauxCPB.Controls.Add(Me.btnReloadVeauxCPB)
        Me.panFacturationVeauxCPB.Size = New System.Drawing.Size(580, 98)
        Me.panFacturationVeauxCPB.AutoScroll = True
        Me.TabPage18.Controls.Add(Me.panFacturationVeauxCPB)
        Me.tabPanels.TabPages.Add(Me.TabPage18)
        Me.TabPage19 = New System.Windows.Forms.TabPage()
        Me.panDocCircOC.Name = "panDocCircOC"
        Me.dtxtDebDocCircOC.Name = "dtxtDebDocCircOC"
        Me.dtxtDebDocCircOC.Location = New System.Drawing.Point(8, 4)
        Me.dtxtDebDocCircOC.Size = New System.Drawing.Size(460, 25)
        Me.dtxtDebDocCircOC.LabelText = "Du"
        Me.panDocCircOC.Controls.Add(Me.dtxtDebDocCircOC)
        Me.dtxtFinDocCircOC.Name = "dtxtFinDocCircOC"
        Me.dtxtFinDocCircOC.Location = New System.Drawing.Point(8, 33)
        Me.dtxtFinDocCircOC.Size = New System.Drawing.Size(460, 25)
        Me.dtxtFinDocCircOC.LabelText = "Au"
        Me.panDocCircOC.Controls.Add(Me.dtxtFinDocCircOC)
        Me.txtNbDocCircOC.Name = "txtNbDocCircOC"
        Me.txtNbDocCircOC.Location = New System.Drawing.Point(8, 62)
        Me.txtNbDocCircOC.Size = New System.Drawing.Size(460, 25)
        Me.txtNbDocCircOC.LabelText = "Nombre de documents"
        Me.txtNbDocCircOC.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreDocumentCirculationOC", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panDocCircOC.Controls.Add(Me.txtNbDocCircOC)
        Me.btnRechargeDocCircOC.Name = "btnRechargeDocCircOC"
        Me.btnRechargeDocCircOC.Location = New System.Drawing.Point(8, 91)
        Me.btnRechargeDocCircOC.Size = New System.Drawing.Size(260, 28)
        Me.btnRechargeDocCircOC.Text = "Recharge Doc Circ OC"
        Me.panDocCircOC.Controls.Add(Me.btnRechargeDocCircOC)
        Me.panDocCircOC.Size = New System.Drawing.Size(580, 127)
        Me.panDocCircOC.AutoScroll = True
        Me.TabPage19.Controls.Add(Me.panDocCircOC)
        Me.tabPanels.TabPages.Add(Me.TabPage19)
        Me.TabPage20 = New System.Windows.Forms.TabPage()
        Me.panForfaitElevageBovin.Name = "panForfaitElevageBovin"
        Me.panForfaitElevageBovin.Controls.Add(New System.Windows.Forms.Label With {.Text = "Forfait élevage bovins", .Location = New System.Drawing.Point(8, 4), .AutoSize = True})
        Me.panForfaitElevageBovin.Size = New System.Drawing.Size(580, 34)
        Me.panForfaitElevageBovin.AutoScroll = True
        Me.TabPage20.Controls.Add(Me.panForfaitElevageBovin)
        Me.tabPanels.TabPages.Add(Me.TabPage20)
        Me.TabPage21 = New System.Windows.Forms.TabPage()
        Me.panForfaitElevageVolaille.Name = "panForfaitElevageVolaille"
        Me.lblExplicationForfaitElevageVolailles.Name = "lblExplicationForfaitElevageVolailles"
        Me.lblExplicationForfaitElevageVolailles.Location = New System.Drawing.Point(8, 4)
        Me.lblExplicationForfaitElevageVolailles.Size = New System.Drawing.Size(460, 48)
        Me.lblExplicationForfaitElevageVolailles.Text = "Explication Forfait Elevage Volailles"
        Me.panForfaitElevageVolaille.Controls.Add(Me.lblExplicationForfaitElevageVolailles)
        Me.panForfaitElevageVolaille.Size = New System.Drawing.Size(580, 60)
        Me.panForfaitElevageVolaille.AutoScroll = True
        Me.TabPage21.Controls.Add(Me.panForfaitElevageVolaille)
        Me.tabPanels.TabPages.Add(Me.TabPage21)
        Me.TabPage22 = New System.Windows.Forms.TabPage()
        Me.panCvoVolaille.Name = "panCvoVolaille"
        Me.dGridVolailles.Name = "dGridVolailles"
        Me.dGridVolailles.Location = New System.Drawing.Point(8, 4)
        Me.dGridVolailles.Size = New System.Drawing.Size(460, 120)
        Me.dGridVolailles.AutoGenerateColumns = False
        Me.dGridVolailles.AllowUserToAddRows = False
        Me.dGridVolailles.ReadOnly = True
        Me.CodeTypeVolaille.Name = "CodeTypeVolaille"
        Me.CodeTypeVolaille.DataPropertyName = "CodeTypeVolaille"
        Me.CodeTypeVolaille.HeaderText = "Type"
        Me.DateDebutPeriode.Name = "DateDebutPeriode"
        Me.DateDebutPeriode.DataPropertyName = "DateDebutPeriode"
        Me.DateDebutPeriode.HeaderText = "Début"
        Me.DateFinPeriode.Name = "DateFinPeriode"
        Me.DateFinPeriode.DataPropertyName = "DateFinPeriode"
        Me.DateFinPeriode.HeaderText = "Fin"
        Me.Quantite.Name = "Quantite"
        Me.Quantite.DataPropertyName = "Quantite"
        Me.Quantite.HeaderText = "Quantité"
        Me.dGridVolailles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodeTypeVolaille, Me.DateDebutPeriode, Me.DateFinPeriode, Me.Quantite})
        Me.dGridVolailles.DataSource = Me.dBindDetailVolaille
        Me.panCvoVolaille.Controls.Add(Me.dGridVolailles)
        Me.ctlDetailVolaille.Name = "ctlDetailVolaille"
        Me.ctlDetailVolaille.Location = New System.Drawing.Point(8, 128)
        Me.ctlDetailVolaille.Size = New System.Drawing.Size(460, 90)
        Me.panCvoVolaille.Controls.Add(Me.ctlDetailVolaille)
        Me.btnRechargerDetailVolailles.Name = "btnRechargerDetailVolailles"
        Me.btnRechargerDetailVolailles.Location = New System.Drawing.Point(8, 222)
        Me.btnRechargerDetailVolailles.Size = New System.Drawing.Size(260, 28)
        Me.btnRechargerDetailVolailles.Text = "Recharger Detail Volailles"
        Me.panCvoVolaille.Controls.Add(Me.btnRechargerDetailVolailles)
        Me.panCvoVolaille.Size = New System.Drawing.Size(580, 258)
        Me.panCvoVolaille.AutoScroll = True
        Me.TabPage22.Controls.Add(Me.panCvoVolaille)
        Me.tabPanels.TabPages.Add(Me.TabPage22)
        Me.TabPage23 = New System.Windows.Forms.TabPage()
        Me.panRecensementOC.Name = "panRecensementOC"
        Me.panRecensementOC.Controls.Add(New System.Windows.Forms.Label With {.Text = "Ovins lait reproducteurs", .Location = New System.Drawing.Point(8, 7), .AutoSize = True})
        Me.txtNum_OvinsLaitReproducteurs.Name = "txtNum_OvinsLaitReproducteurs"
        Me.txtNum_OvinsLaitReproducteurs.Location = New System.Drawing.Point(208, 4)
        Me.txtNum_OvinsLaitReproducteurs.Size = New System.Drawing.Size(100, 25)
        Me.txtNum_OvinsLaitReproducteurs.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "OvinsLaitReproducteurs", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panRecensementOC.Controls.Add(Me.txtNum_OvinsLaitReproducteurs)
        Me.panRecensementOC.Controls.Add(New System.Windows.Forms.Label With {.Text = "Ovins viande reproducteurs", .Location = New System.Drawing.Point(8, 36), .AutoSize = True})
        Me.txtNum_OvinsViandeReproducteurs.Name = "txtNum_OvinsViandeReproducteurs"
        Me.txtNum_OvinsViandeReproducteurs.Location = New System.Drawing.Point(208, 33)
        Me.txtNum_OvinsViandeReproducteurs.Size = New System.Drawing.Size(100, 25)
        Me.txtNum_OvinsViandeReproducteurs.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "OvinsViandeReproducteurs", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panRecensementOC.Controls.Add(Me.txtNum_OvinsViandeReproducteurs)
        Me.panRecensementOC.Controls.Add(New System.Windows.Forms.Label With {.Text = "Ovins lait nés année passée", .Location = New System.Drawing.Point(8, 65), .AutoSize = True})
        Me.txtNum_OvinsLaitAnneePasse.Name = "txtNum_OvinsLaitAnneePasse"
        Me.txtNum_OvinsLaitAnneePasse.Location = New System.Drawing.Point(208, 62)
        Me.txtNum_OvinsLaitAnneePasse.Size = New System.Drawing.Size(100, 25)
        Me.txtNum_OvinsLaitAnneePasse.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "OvinsLaitNesAnneePassee", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panRecensementOC.Controls.Add(Me.txtNum_OvinsLaitAnneePasse)
        Me.panRecensementOC.Controls.Add(New System.Windows.Forms.Label With {.Text = "Ovins viande nés année passée", .Location = New System.Drawing.Point(8, 94), .AutoSize = True})
        Me.txtNum_OvinsViandeAnneePasse.Name = "txtNum_OvinsViandeAnneePasse"
        Me.txtNum_OvinsViandeAnneePasse.Location = New System.Drawing.Point(208, 91)
        Me.txtNum_OvinsViandeAnneePasse.Size = New System.Drawing.Size(100, 25)
        Me.txtNum_OvinsViandeAnneePasse.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "OvinsViandeNesAnneePassee", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panRecensementOC.Controls.Add(Me.txtNum_OvinsViandeAnneePasse)
        Me.panRecensementOC.Controls.Add(New System.Windows.Forms.Label With {.Text = "Ovins engraissés", .Location = New System.Drawing.Point(8, 123), .AutoSize = True})
        Me.txtNum_OvinsEngraisse.Name = "txtNum_OvinsEngraisse"
        Me.txtNum_OvinsEngraisse.Location = New System.Drawing.Point(208, 120)
        Me.txtNum_OvinsEngraisse.Size = New System.Drawing.Size(100, 25)
        Me.txtNum_OvinsEngraisse.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "OvinsEngraissesAnneePassee", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panRecensementOC.Controls.Add(Me.txtNum_OvinsEngraisse)
        Me.panRecensementOC.Controls.Add(New System.Windows.Forms.Label With {.Text = "Caprins lait reproducteurs", .Location = New System.Drawing.Point(8, 152), .AutoSize = True})
        Me.txtNum_CaprinsLaitReproducteurs.Name = "txtNum_CaprinsLaitReproducteurs"
        Me.txtNum_CaprinsLaitReproducteurs.Location = New System.Drawing.Point(208, 149)
        Me.txtNum_CaprinsLaitReproducteurs.Size = New System.Drawing.Size(100, 25)
        Me.txtNum_CaprinsLaitReproducteurs.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "CaprinsLaitReproducteurs", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panRecensementOC.Controls.Add(Me.txtNum_CaprinsLaitReproducteurs)
        Me.panRecensementOC.Controls.Add(New System.Windows.Forms.Label With {.Text = "Caprins viande reproducteurs", .Location = New System.Drawing.Point(8, 181), .AutoSize = True})
        Me.txtNum_CaprinsViandeReproducteurs.Name = "txtNum_CaprinsViandeReproducteurs"
        Me.txtNum_CaprinsViandeReproducteurs.Location = New System.Drawing.Point(208, 178)
        Me.txtNum_CaprinsViandeReproducteurs.Size = New System.Drawing.Size(100, 25)
        Me.txtNum_CaprinsViandeReproducteurs.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "CaprinsViandeReproducteurs", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panRecensementOC.Controls.Add(Me.txtNum_CaprinsViandeReproducteurs)
        Me.panRecensementOC.Controls.Add(New System.Windows.Forms.Label With {.Text = "Caprins lait nés année passée", .Location = New System.Drawing.Point(8, 210), .AutoSize = True})
        Me.txtNum_CaprinsLaitAnneePasse.Name = "txtNum_CaprinsLaitAnneePasse"
        Me.txtNum_CaprinsLaitAnneePasse.Location = New System.Drawing.Point(208, 207)
        Me.txtNum_CaprinsLaitAnneePasse.Size = New System.Drawing.Size(100, 25)
        Me.txtNum_CaprinsLaitAnneePasse.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "CaprinsLaitNesAnneePassee", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panRecensementOC.Controls.Add(Me.txtNum_CaprinsLaitAnneePasse)
        Me.panRecensementOC.Controls.Add(New System.Windows.Forms.Label With {.Text = "Caprins viande nés année passée", .Location = New System.Drawing.Point(8, 239), .AutoSize = True})
        Me.txtNum_CaprinsViandeAnneePasse.Name = "txtNum_CaprinsViandeAnneePasse"
        Me.txtNum_CaprinsViandeAnneePasse.Location = New System.Drawing.Point(208, 236)
        Me.txtNum_CaprinsViandeAnneePasse.Size = New System.Drawing.Size(100, 25)
        Me.txtNum_CaprinsViandeAnneePasse.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "CaprinsViandeNesAnneePassee", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panRecensementOC.Controls.Add(Me.txtNum_CaprinsViandeAnneePasse)
        Me.panRecensementOC.Controls.Add(New System.Windows.Forms.Label With {.Text = "Caprins engraissés", .Location = New System.Drawing.Point(8, 268), .AutoSize = True})
        Me.txtNum_CaprinsEngraisse.Name = "txtNum_CaprinsEngraisse"
        Me.txtNum_CaprinsEngraisse.Location = New System.Drawing.Point(208, 265)
        Me.txtNum_CaprinsEngraisse.Size = New System.Drawing.Size(100, 25)
        Me.txtNum_CaprinsEngraisse.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "CaprinsEngraissesAnneePassee", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panRecensementOC.Controls.Add(Me.txtNum_CaprinsEngraisse)
        Me.btnRechargerRecensementOC.Name = "btnRechargerRecensementOC"
        Me.btnRechargerRecensementOC.Location = New System.Drawing.Point(8, 294)
        Me.btnRechargerRecensementOC.Size = New System.Drawing.Size(260, 28)
        Me.btnRechargerRecensementOC.Text = "Recharger Recensement OC"
        Me.panRecensementOC.Controls.Add(Me.btnRechargerRecensementOC)
        Me.panRecensementOC.Size = New System.Drawing.Size(580, 250)
        Me.panRecensementOC.AutoScroll = True
        Me.TabPage23.Controls.Add(Me.panRecensementOC)
        Me.tabPanels.TabPages.Add(Me.TabPage23)
        Me.TabPage24 = New System.Windows.Forms.TabPage()
        Me.panCaisseCoupDurVolailles.Name = "panCaisseCoupDurVolailles"
        Me.lblExplicationCaisseCoupDurVolailles.Name = "lblExplicationCaisseCoupDurVolailles"
        Me.lblExplicationCaisseCoupDurVolailles.Location = New System.Drawing.Point(8, 4)
        Me.lblExplicationCaisseCoupDurVolailles.Size = New System.Drawing.Size(460, 108)
        Me.lblExplicationCaisseCoupDurVolailles.Text = "Explication Caisse Coup Dur Volailles"
        Me.panCaisseCoupDurVolailles.Controls.Add(Me.lblExplicationCaisseCoupDurVolailles)
        Me.panCaisseCoupDurVolailles.Size = New System.Drawing.Size(580, 120)
        Me.panCaisseCoupDurVolailles.AutoScroll = True
        Me.TabPage24.Controls.Add(Me.panCaisseCoupDurVolailles)
        Me.tabPanels.TabPages.Add(Me.TabPage24)
        Me.TabPage25 = New System.Windows.Forms.TabPage()
        Me.panFacturationBouclesNaisBovin.Name = "panFacturationBouclesNaisBovin"
        Me.lblTitFacturationBouclesNaisBovin.Name = "lblTitFacturationBouclesNaisBovin"
        Me.lblTitFacturationBouclesNaisBovin.Location = New System.Drawing.Point(8, 4)
        Me.lblTitFacturationBouclesNaisBovin.Size = New System.Drawing.Size(460, 25)
        Me.lblTitFacturationBouclesNaisBovin.Text = "Tit Facturation Boucles Nais Bovin"
        Me.panFacturationBouclesNaisBovin.Controls.Add(Me.lblTitFacturationBouclesNaisBovin)
        Me.txtNbFactBouclesN98_BNAI.Name = "txtNbFactBouclesN98_BNAI"
        Me.txtNbFactBouclesN98_BNAI.Location = New System.Drawing.Point(8, 33)
        Me.txtNbFactBouclesN98_BNAI.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBouclesN98_BNAI.LabelText = "N98"
        Me.txtNbFactBouclesN98_BNAI.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesN98", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panFacturationBouclesNaisBovin.Controls.Add(Me.txtNbFactBouclesN98_BNAI)
        Me.txtNbFactBouclesN10HDX_BNAI.Name = "txtNbFactBouclesN10HDX_BNAI"
        Me.txtNbFactBouclesN10HDX_BNAI.Location = New System.Drawing.Point(8, 62)
        Me.txtNbFactBouclesN10HDX_BNAI.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBouclesN10HDX_BNAI.LabelText = "N10 HDX"
        Me.txtNbFactBouclesN10HDX_BNAI.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesN10Hdx", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panFacturationBouclesNaisBovin.Controls.Add(Me.txtNbFactBouclesN10HDX_BNAI)
        Me.txtNbFactBouclesN10FDX_BNAI.Name = "txtNbFactBouclesN10FDX_BNAI"
        Me.txtNbFactBouclesN10FDX_BNAI.Location = New System.Drawing.Point(8, 91)
        Me.txtNbFactBouclesN10FDX_BNAI.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBouclesN10FDX_BNAI.LabelText = "N10 FDX"
        Me.txtNbFactBouclesN10FDX_BNAI.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesN10Fdx", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panFacturationBouclesNaisBovin.Controls.Add(Me.txtNbFactBouclesN10FDX_BNAI)
        Me.txtNbFactBouclesN10_BNAI.Name = "txtNbFactBouclesN10_BNAI"
        Me.txtNbFactBouclesN10_BNAI.Location = New System.Drawing.Point(8, 120)
        Me.txtNbFactBouclesN10_BNAI.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBouclesN10_BNAI.LabelText = "N10"
        Me.txtNbFactBouclesN10_BNAI.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesN10", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.panFacturationBouclesNaisBovin.Controls.Add(Me.txtNbFactBouclesN10_BNAI)
        Me.txtNbFactBoucles_BNAI.Name = "txtNbFactBoucles_BNAI"
        Me.txtNbFactBoucles_BNAI.Location = New System.Drawing.Point(8, 149)
        Me.txtNbFactBoucles_BNAI.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBoucles_BNAI.LabelText = "Total"
        Me.txtNbFactBoucles_BNAI.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesNaissanceBovins", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.panFacturationBouclesNaisBovin.Controls.Add(Me.txtNbFactBoucles_BNAI)
        Me.btnReloadFacturationBouclesNaisBovin.Name = "btnReloadFacturationBouclesNaisBovin"
        Me.btnReloadFacturationBouclesNaisBovin.Location = New System.Drawing.Point(8, 178)
        Me.btnReloadFacturationBouclesNaisBovin.Size = New System.Drawing.Size(260, 28)
        Me.btnReloadFacturationBouclesNaisBovin.Text = "Reload Facturation Boucles Nais Bovin"
        Me.panFacturationBouclesNaisBovin.Controls.Add(Me.btnReloadFacturationBouclesNaisBovin)
        Me.panFacturationBouclesNaisBovin.Size = New System.Drawing.Size(580, 214)
        Me.panFacturationBouclesNaisBovin.AutoScroll = True
        Me.TabPage25.Controls.Add(Me.panFacturationBouclesNaisBovin)
        Me.tabPanels.TabPages.Add(Me.TabPage25)
        Me.TabPage26 = New System.Windows.Forms.TabPage()
        Me.panFacturationBouclesN98.Name = "panFacturationBouclesN98"
        Me.lblTitFacturationBouclesN98.Name = "lblTitFacturationBouclesN98"
        Me.lblTitFacturationBouclesN98.Location = New System.Drawing.Point(8, 4)
        Me.lblTitFacturationBouclesN98.Size = New System.Drawing.Size(460, 25)
        Me.lblTitFacturationBouclesN98.Text = "Tit Facturation Boucles N98"
        Me.panFacturationBouclesN98.Controls.Add(Me.lblTitFacturationBouclesN98)
        Me.txtNbFactBouclesN98_BN98.Name = "txtNbFactBouclesN98_BN98"
        Me.txtNbFactBouclesN98_BN98.Location = New System.Drawing.Point(8, 33)
        Me.txtNbFactBouclesN98_BN98.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBouclesN98_BN98.LabelText = "N98"
        Me.txtNbFactBouclesN98_BN98.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesN98", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panFacturationBouclesN98.Controls.Add(Me.txtNbFactBouclesN98_BN98)
        Me.btnReloadFacturationBouclesN98.Name = "btnReloadFacturationBouclesN98"
        Me.btnReloadFacturationBouclesN98.Location = New System.Drawing.Point(8, 62)
        Me.btnReloadFacturationBouclesN98.Size = New System.Drawing.Size(260, 28)
        Me.btnReloadFacturationBouclesN98.Text = "Reload Facturation Boucles N98"
        Me.panFacturationBouclesN98.Controls.Add(Me.btnReloadFacturationBouclesN98)
        Me.panFacturationBouclesN98.Size = New System.Drawing.Size(580, 98)
        Me.panFacturationBouclesN98.AutoScroll = True
        Me.TabPage26.Controls.Add(Me.panFacturationBouclesN98)
        Me.tabPanels.TabPages.Add(Me.TabPage26)
        Me.TabPage27 = New System.Windows.Forms.TabPage()
        Me.panFacturationBouclesN10.Name = "panFacturationBouclesN10"
        Me.lblTitFacturationBoucleN10.Name = "lblTitFacturationBoucleN10"
        Me.lblTitFacturationBoucleN10.Location = New System.Drawing.Point(8, 4)
        Me.lblTitFacturationBoucleN10.Size = New System.Drawing.Size(460, 25)
        Me.lblTitFacturationBoucleN10.Text = "Tit Facturation Boucle N10"
        Me.panFacturationBouclesN10.Controls.Add(Me.lblTitFacturationBoucleN10)
        Me.txtNbFactBouclesN10HDX_BN10.Name = "txtNbFactBouclesN10HDX_BN10"
        Me.txtNbFactBouclesN10HDX_BN10.Location = New System.Drawing.Point(8, 33)
        Me.txtNbFactBouclesN10HDX_BN10.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBouclesN10HDX_BN10.LabelText = "N10 HDX"
        Me.txtNbFactBouclesN10HDX_BN10.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesN10Hdx", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panFacturationBouclesN10.Controls.Add(Me.txtNbFactBouclesN10HDX_BN10)
        Me.txtNbFactBouclesN10FDX_BN10.Name = "txtNbFactBouclesN10FDX_BN10"
        Me.txtNbFactBouclesN10FDX_BN10.Location = New System.Drawing.Point(8, 62)
        Me.txtNbFactBouclesN10FDX_BN10.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBouclesN10FDX_BN10.LabelText = "N10 FDX"
        Me.txtNbFactBouclesN10FDX_BN10.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesN10Fdx", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panFacturationBouclesN10.Controls.Add(Me.txtNbFactBouclesN10FDX_BN10)
        Me.txtNbFactBouclesN10_BN10.Name = "txtNbFactBouclesN10_BN10"
        Me.txtNbFactBouclesN10_BN10.Location = New System.Drawing.Point(8, 91)
        Me.txtNbFactBouclesN10_BN10.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBouclesN10_BN10.LabelText = "N10"
        Me.txtNbFactBouclesN10_BN10.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesN10", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.panFacturationBouclesN10.Controls.Add(Me.txtNbFactBouclesN10_BN10)
        Me.btnReloadFacturationN10.Name = "btnReloadFacturationN10"
        Me.btnReloadFacturationN10.Location = New System.Drawing.Point(8, 120)
        Me.btnReloadFacturationN10.Size = New System.Drawing.Size(260, 28)
        Me.btnReloadFacturationN10.Text = "Reload Facturation N10"
        Me.panFacturationBouclesN10.Controls.Add(Me.btnReloadFacturationN10)
        Me.panFacturationBouclesN10.Size = New System.Drawing.Size(580, 156)
        Me.panFacturationBouclesN10.AutoScroll = True
        Me.TabPage27.Controls.Add(Me.panFacturationBouclesN10)
        Me.tabPanels.TabPages.Add(Me.TabPage27)
        Me.TabPage28 = New System.Windows.Forms.TabPage()
        Me.panFacturationBouclesR2.Name = "panFacturationBouclesR2"
        Me.lblTitFacturationBouclesR2.Name = "lblTitFacturationBouclesR2"
        Me.lblTitFacturationBouclesR2.Location = New System.Drawing.Point(8, 4)
        Me.lblTitFacturationBouclesR2.Size = New System.Drawing.Size(460, 25)
        Me.lblTitFacturationBouclesR2.Text = "Tit Facturation Boucles R2"
        Me.panFacturationBouclesR2.Controls.Add(Me.lblTitFacturationBouclesR2)
        Me.txtNbFactBouclesR2Conv_BREB.Name = "txtNbFactBouclesR2Conv_BREB"
        Me.txtNbFactBouclesR2Conv_BREB.Location = New System.Drawing.Point(8, 33)
        Me.txtNbFactBouclesR2Conv_BREB.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBouclesR2Conv_BREB.LabelText = "R2 conv."
        Me.txtNbFactBouclesR2Conv_BREB.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesR2Conv", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panFacturationBouclesR2.Controls.Add(Me.txtNbFactBouclesR2Conv_BREB)
        Me.txtNbFactBouclesR2HDX_BREB.Name = "txtNbFactBouclesR2HDX_BREB"
        Me.txtNbFactBouclesR2HDX_BREB.Location = New System.Drawing.Point(8, 62)
        Me.txtNbFactBouclesR2HDX_BREB.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBouclesR2HDX_BREB.LabelText = "R2 HDX"
        Me.txtNbFactBouclesR2HDX_BREB.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesR2Hdx", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panFacturationBouclesR2.Controls.Add(Me.txtNbFactBouclesR2HDX_BREB)
        Me.txtNbFactBouclesR2FDX_BREB.Name = "txtNbFactBouclesR2FDX_BREB"
        Me.txtNbFactBouclesR2FDX_BREB.Location = New System.Drawing.Point(8, 91)
        Me.txtNbFactBouclesR2FDX_BREB.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBouclesR2FDX_BREB.LabelText = "R2 FDX"
        Me.txtNbFactBouclesR2FDX_BREB.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesR2Fdx", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panFacturationBouclesR2.Controls.Add(Me.txtNbFactBouclesR2FDX_BREB)
        Me.txtNbFactBouclesR2Elec_BREB.Name = "txtNbFactBouclesR2Elec_BREB"
        Me.txtNbFactBouclesR2Elec_BREB.Location = New System.Drawing.Point(8, 120)
        Me.txtNbFactBouclesR2Elec_BREB.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBouclesR2Elec_BREB.LabelText = "R2 élec."
        Me.txtNbFactBouclesR2Elec_BREB.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesR2Elec", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.panFacturationBouclesR2.Controls.Add(Me.txtNbFactBouclesR2Elec_BREB)
        Me.txtNbFactBouclesR2_BREB.Name = "txtNbFactBouclesR2_BREB"
        Me.txtNbFactBouclesR2_BREB.Location = New System.Drawing.Point(8, 149)
        Me.txtNbFactBouclesR2_BREB.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBouclesR2_BREB.LabelText = "Total R2"
        Me.txtNbFactBouclesR2_BREB.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesR2", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.panFacturationBouclesR2.Controls.Add(Me.txtNbFactBouclesR2_BREB)
        Me.btnReloadFacturationR2.Name = "btnReloadFacturationR2"
        Me.btnReloadFacturationR2.Location = New System.Drawing.Point(8, 178)
        Me.btnReloadFacturationR2.Size = New System.Drawing.Size(260, 28)
        Me.btnReloadFacturationR2.Text = "Reload Facturation R2"
        Me.panFacturationBouclesR2.Controls.Add(Me.btnReloadFacturationR2)
        Me.panFacturationBouclesR2.Size = New System.Drawing.Size(580, 214)
        Me.panFacturationBouclesR2.AutoScroll = True
        Me.TabPage28.Controls.Add(Me.panFacturationBouclesR2)
        Me.tabPanels.TabPages.Add(Me.TabPage28)
        Me.TabPage29 = New System.Windows.Forms.TabPage()
        Me.panFacturationBouclesR2Conv.Name = "panFacturationBouclesR2Conv"
        Me.lblTitFacturationBouclesR2Conv.Name = "lblTitFacturationBouclesR2Conv"
        Me.lblTitFacturationBouclesR2Conv.Location = New System.Drawing.Point(8, 4)
        Me.lblTitFacturationBouclesR2Conv.Size = New System.Drawing.Size(460, 25)
        Me.lblTitFacturationBouclesR2Conv.Text = "Tit Facturation Boucles R2Conv"
        Me.panFacturationBouclesR2Conv.Controls.Add(Me.lblTitFacturationBouclesR2Conv)
        Me.txtNbFactBouclesR2Conv_BR2C.Name = "txtNbFactBouclesR2Conv_BR2C"
        Me.txtNbFactBouclesR2Conv_BR2C.Location = New System.Drawing.Point(8, 33)
        Me.txtNbFactBouclesR2Conv_BR2C.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBouclesR2Conv_BR2C.LabelText = "R2 conv."
        Me.txtNbFactBouclesR2Conv_BR2C.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesR2Conv", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panFacturationBouclesR2Conv.Controls.Add(Me.txtNbFactBouclesR2Conv_BR2C)
        Me.btnReloadFacturationR2Conv.Name = "btnReloadFacturationR2Conv"
        Me.btnReloadFacturationR2Conv.Location = New System.Drawing.Point(8, 62)
        Me.btnReloadFacturationR2Conv.Size = New System.Drawing.Size(260, 28)
        Me.btnReloadFacturationR2Conv.Text = "Reload Facturation R2Conv"
        Me.panFacturationBouclesR2Conv.Controls.Add(Me.btnReloadFacturationR2Conv)
        Me.panFacturationBouclesR2Conv.Size = New System.Drawing.Size(580, 98)
        Me.panFacturationBouclesR2Conv.AutoScroll = True
        Me.TabPage29.Controls.Add(Me.panFacturationBouclesR2Conv)
        Me.tabPanels.TabPages.Add(Me.TabPage29)
        Me.TabPage30 = New System.Windows.Forms.TabPage()
        Me.panFacturationBouclesR2Elec.Name = "panFacturationBouclesR2Elec"
        Me.lblTitFacturationBouclesR2Elec.Name = "lblTitFacturationBouclesR2Elec"
        Me.lblTitFacturationBouclesR2Elec.Location = New System.Drawing.Point(8, 4)
        Me.lblTitFacturationBouclesR2Elec.Size = New System.Drawing.Size(460, 25)
        Me.lblTitFacturationBouclesR2Elec.Text = "Tit Facturation Boucles R2Elec"
        Me.panFacturationBouclesR2Elec.Controls.Add(Me.lblTitFacturationBouclesR2Elec)
        Me.txtNbFactBouclesR2HDX_BR2E.Name = "txtNbFactBouclesR2HDX_BR2E"
        Me.txtNbFactBouclesR2HDX_BR2E.Location = New System.Drawing.Point(8, 33)
        Me.txtNbFactBouclesR2HDX_BR2E.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBouclesR2HDX_BR2E.LabelText = "R2 HDX"
        Me.txtNbFactBouclesR2HDX_BR2E.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesR2Hdx", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panFacturationBouclesR2Elec.Controls.Add(Me.txtNbFactBouclesR2HDX_BR2E)
        Me.txtNbFactBouclesR2FDX_BR2E.Name = "txtNbFactBouclesR2FDX_BR2E"
        Me.txtNbFactBouclesR2FDX_BR2E.Location = New System.Drawing.Point(8, 62)
        Me.txtNbFactBouclesR2FDX_BR2E.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBouclesR2FDX_BR2E.LabelText = "R2 FDX"
        Me.txtNbFactBouclesR2FDX_BR2E.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesR2Fdx", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.panFacturationBouclesR2Elec.Controls.Add(Me.txtNbFactBouclesR2FDX_BR2E)
        Me.txtNbFactBouclesR2Elec_BR2E.Name = "txtNbFactBouclesR2Elec_BR2E"
        Me.txtNbFactBouclesR2Elec_BR2E.Location = New System.Drawing.Point(8, 91)
        Me.txtNbFactBouclesR2Elec_BR2E.Size = New System.Drawing.Size(460, 25)
        Me.txtNbFactBouclesR2Elec_BR2E.LabelText = "R2 élec."
        Me.txtNbFactBouclesR2Elec_BR2E.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreBouclesR2Elec", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.panFacturationBouclesR2Elec.Controls.Add(Me.txtNbFactBouclesR2Elec_BR2E)
        Me.btnReloadFacturationR2Elec.Name = "btnReloadFacturationR2Elec"
        Me.btnReloadFacturationR2Elec.Location = New System.Drawing.Point(8, 120)
        Me.btnReloadFacturationR2Elec.Size = New System.Drawing.Size(260, 28)
        Me.btnReloadFacturationR2Elec.Text = "Reload Facturation R2Elec"
        Me.panFacturationBouclesR2Elec.Controls.Add(Me.btnReloadFacturationR2Elec)
        Me.panFacturationBouclesR2Elec.Size = New System.Drawing.Size(580, 156)
        Me.panFacturationBouclesR2Elec.AutoScroll = True
        Me.TabPage30.Controls.Add(Me.panFacturationBouclesR2Elec)
        Me.tabPanels.TabPages.Add(Me.TabPage30)
        Me.panElevageVeauxBoucherie.Name = "panElevageVeauxBoucherie"
        Me.chkElevageVeauxBoucherie.Name = "chkElevageVeauxBoucherie"
        Me.chkElevageVeauxBoucherie.Location = New System.Drawing.Point(8, 4)
        Me.chkElevageVeauxBoucherie.Size = New System.Drawing.Size(300, 25)
        Me.chkElevageVeauxBoucherie.Text = "Elevage veaux de boucherie"
        Me.panElevageVeauxBoucherie.Controls.Add(Me.chkElevageVeauxBoucherie)
        Me.lblElevageVeauxBoucherie.Name = "lblElevageVeauxBoucherie"
        Me.lblElevageVeauxBoucherie.Location = New System.Drawing.Point(8, 33)
        Me.lblElevageVeauxBoucherie.Size = New System.Drawing.Size(300, 25)
        Me.lblElevageVeauxBoucherie.Text = "Complément actif à la date de valeur"
        Me.panElevageVeauxBoucherie.Controls.Add(Me.lblElevageVeauxBoucherie)
        Me.panTransfertDetteATM.Name = "panTransfertDetteATM"
        Me.lblTransfertDetteATM.Name = "lblTransfertDetteATM"
        Me.lblTransfertDetteATM.Location = New System.Drawing.Point(8, 4)
        Me.lblTransfertDetteATM.Size = New System.Drawing.Size(300, 36)
        Me.lblTransfertDetteATM.Text = "Transfert Dette ATM"
        Me.panTransfertDetteATM.Controls.Add(Me.lblTransfertDetteATM)
        Me.lblTransfertDetteAtmMontant.Name = "lblTransfertDetteAtmMontant"
        Me.lblTransfertDetteAtmMontant.Location = New System.Drawing.Point(8, 44)
        Me.lblTransfertDetteAtmMontant.Size = New System.Drawing.Size(300, 36)
        Me.lblTransfertDetteAtmMontant.Text = "Transfert Dette Atm Montant"
        Me.panTransfertDetteATM.Controls.Add(Me.lblTransfertDetteAtmMontant)
        Me.panScinderCVO.Name = "panScinderCVO"
        Me.btnTransfertATM.Name = "btnTransfertATM"
        Me.btnTransfertATM.Location = New System.Drawing.Point(8, 4)
        Me.btnTransfertATM.Size = New System.Drawing.Size(260, 28)
        Me.btnTransfertATM.Text = "Transfert de la C.V.O"
        Me.panScinderCVO.Controls.Add(Me.btnTransfertATM)
        Me.panElevageVeauxBoucherie.Size = New System.Drawing.Size(460, 60)
        Me.panTransfertDetteATM.Size = New System.Drawing.Size(320, 80)
        Me.panScinderCVO.Size = New System.Drawing.Size(280, 36)
        Me.panFacturer.Name = "panFacturer"
        Me.panFacturer.Dock = System.Windows.Forms.DockStyle.Top
        Me.panFacturer.Height = 60
        Me.chkAFacturer.Name = "chkAFacturer"
        Me.chkAFacturer.Location = New System.Drawing.Point(8, 4)
        Me.chkAFacturer.Size = New System.Drawing.Size(90, 24)
        Me.chkAFacturer.Text = "A facturer"
        Me.chkAFacturer.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindArticle, "AFacturer", True))
        Me.panFacturer.Controls.Add(Me.chkAFacturer)
        Me.lblNombrePrix.Name = "lblNombrePrix"
        Me.lblNombrePrix.Location = New System.Drawing.Point(102, 4)
        Me.lblNombrePrix.Size = New System.Drawing.Size(250, 24)
        Me.panFacturer.Controls.Add(Me.lblNombrePrix)
        Me.lblTotalHT.Name = "lblTotalHT"
        Me.lblTotalHT.Location = New System.Drawing.Point(360, 4)
        Me.lblTotalHT.Size = New System.Drawing.Size(80, 24)
        Me.panFacturer.Controls.Add(Me.lblTotalHT)
        Me.lblTotalTva.Name = "lblTotalTva"
        Me.lblTotalTva.Location = New System.Drawing.Point(444, 4)
        Me.lblTotalTva.Size = New System.Drawing.Size(80, 24)
        Me.panFacturer.Controls.Add(Me.lblTotalTva)
        Me.lblTotalTtc.Name = "lblTotalTtc"
        Me.lblTotalTtc.Location = New System.Drawing.Point(528, 4)
        Me.lblTotalTtc.Size = New System.Drawing.Size(80, 24)
        Me.panFacturer.Controls.Add(Me.lblTotalTtc)
        Me.lblTauxTva.Name = "lblTauxTva"
        Me.lblTauxTva.Location = New System.Drawing.Point(612, 4)
        Me.lblTauxTva.Size = New System.Drawing.Size(80, 24)
        Me.panFacturer.Controls.Add(Me.lblTauxTva)
        Me.lblArticleFacultatif.Name = "lblArticleFacultatif"
        Me.lblArticleFacultatif.Location = New System.Drawing.Point(8, 30)
        Me.lblArticleFacultatif.Size = New System.Drawing.Size(120, 24)
        Me.lblArticleFacultatif.Text = "Article facultatif"
        Me.panFacturer.Controls.Add(Me.lblArticleFacultatif)
        Me.lblRemise.Name = "lblRemise"
        Me.lblRemise.Location = New System.Drawing.Point(132, 30)
        Me.lblRemise.Size = New System.Drawing.Size(300, 24)
        Me.panFacturer.Controls.Add(Me.lblRemise)
        Me.Pan_AvertModifInterdite.Name = "Pan_AvertModifInterdite"
        Me.Pan_AvertModifInterdite.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_AvertModifInterdite.Height = 24
        Me.Lbl_Avertissement.Name = "Lbl_Avertissement"
        Me.Lbl_Avertissement.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Avertissement.ForeColor = System.Drawing.Color.Red
        Me.Pan_AvertModifInterdite.Controls.Add(Me.Lbl_Avertissement)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonPanel1.Height = 62
        Me.txtTypeCotisation.Name = "txtTypeCotisation"
        Me.txtTypeCotisation.Location = New System.Drawing.Point(4, 4)
        Me.txtTypeCotisation.Size = New System.Drawing.Size(300, 25)
        Me.txtTypeCotisation.LabelText = "Type"
        Me.txtTypeCotisation.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "LibelleTypeCotisation", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.KryptonPanel1.Controls.Add(Me.txtTypeCotisation)
        Me.txtAnnee.Name = "txtAnnee"
        Me.txtAnnee.Location = New System.Drawing.Point(308, 4)
        Me.txtAnnee.Size = New System.Drawing.Size(150, 25)
        Me.txtAnnee.LabelText = "Année"
        Me.txtAnnee.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "Annee", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.KryptonPanel1.Controls.Add(Me.txtAnnee)
        Me.txtOrganisme.Name = "txtOrganisme"
        Me.txtOrganisme.Location = New System.Drawing.Point(462, 4)
        Me.txtOrganisme.Size = New System.Drawing.Size(150, 25)
        Me.txtOrganisme.LabelText = "Organisme"
        Me.txtOrganisme.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "CodeOrganisme", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.KryptonPanel1.Controls.Add(Me.txtOrganisme)
        Me.txtTypeFacture.Name = "txtTypeFacture"
        Me.txtTypeFacture.Location = New System.Drawing.Point(616, 4)
        Me.txtTypeFacture.Size = New System.Drawing.Size(150, 25)
        Me.txtTypeFacture.LabelText = "Mode"
        Me.txtTypeFacture.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "LibelleTypeFacture", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.KryptonPanel1.Controls.Add(Me.txtTypeFacture)
        Me.txtNbArticles.Name = "txtNbArticles"
        Me.txtNbArticles.Location = New System.Drawing.Point(770, 4)
        Me.txtNbArticles.Size = New System.Drawing.Size(150, 25)
        Me.txtNbArticles.LabelText = "Articles"
        Me.txtNbArticles.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindCotisation, "NombreArticles", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.KryptonPanel1.Controls.Add(Me.txtNbArticles)
        Me.txtTotalHT.Name = "txtTotalHT"
        Me.txtTotalHT.Location = New System.Drawing.Point(4, 32)
        Me.txtTotalHT.Size = New System.Drawing.Size(150, 25)
        Me.txtTotalHT.LabelText = "Total HT"
        Me.txtTotalHT.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "TotalHt", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.KryptonPanel1.Controls.Add(Me.txtTotalHT)
        Me.txtTotalTva.Name = "txtTotalTva"
        Me.txtTotalTva.Location = New System.Drawing.Point(158, 32)
        Me.txtTotalTva.Size = New System.Drawing.Size(150, 25)
        Me.txtTotalTva.LabelText = "TVA"
        Me.txtTotalTva.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "TotalTva", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.KryptonPanel1.Controls.Add(Me.txtTotalTva)
        Me.txtTotalTTC.Name = "txtTotalTTC"
        Me.txtTotalTTC.Location = New System.Drawing.Point(312, 32)
        Me.txtTotalTTC.Size = New System.Drawing.Size(150, 25)
        Me.txtTotalTTC.LabelText = "TTC"
        Me.txtTotalTTC.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "TotalTtc", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.KryptonPanel1.Controls.Add(Me.txtTotalTTC)
        Me.lblStatutPaiement.Name = "lblStatutPaiement"
        Me.lblStatutPaiement.Location = New System.Drawing.Point(466, 32)
        Me.lblStatutPaiement.Size = New System.Drawing.Size(200, 25)
        Me.lblStatutPaiement.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "LibelleStatutPaiement", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.KryptonPanel1.Controls.Add(Me.lblStatutPaiement)
        Me.chkAdherentInternet.Name = "chkAdherentInternet"
        Me.chkAdherentInternet.Location = New System.Drawing.Point(4, 60)
        Me.chkAdherentInternet.Size = New System.Drawing.Size(150, 25)
        Me.chkAdherentInternet.Text = "Adhérent internet"
        Me.chkAdherentInternet.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindCotisation, "AdherentInternet", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.KryptonPanel1.Controls.Add(Me.chkAdherentInternet)
        Me.cmbCategorie.Name = "cmbCategorie"
        Me.cmbCategorie.Location = New System.Drawing.Point(158, 60)
        Me.cmbCategorie.Size = New System.Drawing.Size(180, 25)
        Me.cmbCategorie.LabelText = "Catégorie"
        Me.cmbCategorie.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.dBindCotisation, "CategorieCL", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.KryptonPanel1.Controls.Add(Me.cmbCategorie)
        Me.txtSectCL.Name = "txtSectCL"
        Me.txtSectCL.Location = New System.Drawing.Point(342, 60)
        Me.txtSectCL.Size = New System.Drawing.Size(180, 25)
        Me.txtSectCL.LabelText = "Section CL"
        Me.txtSectCL.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindCotisation, "SectionCL", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
        Me.KryptonPanel1.Controls.Add(Me.txtSectCL)
        Me.KryptonPanel1.Height = 90
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonPanel2.Height = 84
        Me.btnFermer.Name = "btnFermer"
        Me.btnFermer.Location = New System.Drawing.Point(4, 50)
        Me.btnFermer.Size = New System.Drawing.Size(110, 28)
        Me.btnFermer.Text = "Fermer"
        Me.KryptonPanel2.Controls.Add(Me.btnFermer)
        Me.Btn_Enregistrer.Name = "Btn_Enregistrer"
        Me.Btn_Enregistrer.Location = New System.Drawing.Point(118, 50)
        Me.Btn_Enregistrer.Size = New System.Drawing.Size(110, 28)
        Me.Btn_Enregistrer.Text = "Enregistrer"
        Me.KryptonPanel2.Controls.Add(Me.Btn_Enregistrer)
        Me.Btn_Annuler.Name = "Btn_Annuler"
        Me.Btn_Annuler.Location = New System.Drawing.Point(232, 50)
        Me.Btn_Annuler.Size = New System.Drawing.Size(110, 28)
        Me.Btn_Annuler.Text = "Annuler"
        Me.KryptonPanel2.Controls.Add(Me.Btn_Annuler)
        Me.btnVoirFacture.Name = "btnVoirFacture"
        Me.btnVoirFacture.Location = New System.Drawing.Point(346, 50)
        Me.btnVoirFacture.Size = New System.Drawing.Size(110, 28)
        Me.btnVoirFacture.Text = "Voir facture"
        Me.KryptonPanel2.Controls.Add(Me.btnVoirFacture)
        Me.lblInfoMontantSansCVO.Name = "lblInfoMontantSansCVO"
        Me.lblInfoMontantSansCVO.Location = New System.Drawing.Point(4, 4)
        Me.lblInfoMontantSansCVO.Size = New System.Drawing.Size(300, 40)
        Me.KryptonPanel2.Controls.Add(Me.lblInfoMontantSansCVO)
        Me.panTransfertDetteATM.Location = New System.Drawing.Point(310, 0)
        Me.KryptonPanel2.Controls.Add(Me.panTransfertDetteATM)
        Me.panScinderCVO.Location = New System.Drawing.Point(470, 46)
        Me.KryptonPanel2.Controls.Add(Me.panScinderCVO)
        Me.picboxAnnulation.Image = CType(resources.GetObject("picboxAnnulation.Image"), System.Drawing.Image)
        ' The form: the header group fills what the sections list, the header and the buttons leave.
        Me.ClientSize = New System.Drawing.Size(789, 535)
        Me.Controls.Add(Me.HeadGrp_Main)
        Me.Controls.Add(Me.ListBox_Rubriques)
        Me.Controls.Add(Me.tabPanels)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.Pan_AvertModifInterdite)
        Me.Controls.Add(Me.KryptonPanel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MajCotisation"
        Me.Text = "Cotisation"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
