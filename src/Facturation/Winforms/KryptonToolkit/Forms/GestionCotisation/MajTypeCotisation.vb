' A Krypton form for creating or editing a cotisation type on a copy of the object passed to Init,
' which must be called before the form is shown. Init loads the combo lists, binds the copy and
' its two child lists (articles and coup dur volaille details), then MajAffiche and MajButtons set
' what can be seen and edited. MajAffiche depends on the object's rights flags, its species code
' and its organism code. The object's DataStateChanged event and the checkbox handlers keep the
' screen in step with edits. Save and Reload write or restore the object, and the
' TypeCotisationUpdated event tells the caller what was done.
Imports GallaTor.Extensions
Imports GallaTor.Objets.Core
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Winforms
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Objets.DictionarySpecialized
Imports Lordaren.Legacy.Elevage.Core.Objets
Imports Krypton.Toolkit

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation

    Public NotInheritable Class MajTypeCotisation

#Region " Attributes "

        ''' <summary>
        ''' Creation or Modification decides whether IsAllowedAjout or IsAllowedModification grants
        ''' editing. It also decides the banner text and the action reported by the event. Save
        ''' switches it to Modification after the first successful write.
        ''' </summary>
        Private _Mode As ModeMajObjet
        ''' <summary>
        ''' The working object that every binding source and check in the form reads; it stays
        ''' Nothing until Init has run, and most private methods test for that first.
        ''' </summary>
        Private _TypeCotisation As TypeCotisation

#End Region

#Region " Events et .Net "

        ''' <summary>
        ''' Raised after a successful save, with Ajout or Modification, and after Btn_Annuler, with
        ''' Refresh, so the caller can update its own view of the cotisation type.
        ''' </summary>
        Public Event TypeCotisationUpdated As EventHandler(Of TypeCotisationUpdatedEventArgs)

        Private Sub OnTypeCotisationUpdated(ByVal e As TypeCotisationUpdatedEventArgs)
            RaiseEvent TypeCotisationUpdated(Me, e)
        End Sub

        ''' <summary>
        ''' The service provider goes to the base form before the designer builds the controls; the
        ''' form is not usable until Init has supplied the object to edit.
        ''' </summary>
        Public Sub New(ByVal service As IServiceProvider)

            MyBase.New(service)

            ' Cet appel est requis par le concepteur.
            InitializeComponent()
        End Sub

        ''' <summary>
        ''' Must run once before the form is shown. The null check comes after the window has
        ''' already been resized, so a Nothing argument throws with the layout changed. The species
        ''' code on the object must be one of the three handled in LoadCombos, or the call fails
        ''' there.
        ''' </summary>
        Public Sub Init(ByVal typeCotis As TypeCotisation,
                        ByVal mode As ModeMajObjet)

            _Mode = ModeMajObjet.Consultation

            'Redimensionne la fenetre a une taille + importante et bloque les redimensnionnements
            Me.Size = New Size(793, 630)
            ' The article group is tied to all four edges, and the warning panel and the close
            ' button to the bottom, so they keep their places relative to the fixed window size
            ' set above.
            hgrArticles.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            Pan_AvertModifInterdite.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            btnFermer.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            ' Ici on duplique la cotisation pour pour ne pas modifier l'original d'entree
            ' On fait comme si on pouvait deplacer le bouton de validation entre l'utilisateur et nous ( couche business et db )
            If typeCotis Is Nothing Then Throw New ArgumentNullException("typeCotis")
            ' Every later step works on the object returned by Copy, never on the typeCotis
            ' argument itself.
            _TypeCotisation = typeCotis.Copy()

            _Mode = mode

            ' These list options are set on the working object's own article and coup dur lists
            ' before the grids are bound to them.
            _TypeCotisation.Articles.AutoValidateOnAdding = False
            _TypeCotisation.Articles.DeleteOnListRemove = True

            _TypeCotisation.DetailsCoupDurVolaille.AutoValidateOnAdding = False
            _TypeCotisation.DetailsCoupDurVolaille.DeleteOnListRemove = True

            ' Any change in the object's data state re-runs MajButtons, so Save and Cancel become
            ' enabled as soon as an edit makes the object dirty.
            AddHandler _TypeCotisation.DataStateChanged, AddressOf _TypeCotisation_DataStateChanged

            ' The combo lists are filled before the binding source receives the object, so the
            ' lists already hold their items when the bound values are first pushed to the
            ' controls.
            LoadCombos()

            dBindTypeCotisation.DataSource = _TypeCotisation
            ' Mono drops a DataMember set before its DataSource (as the designer does) and can't bind
            ' it while the parent is empty: the child lists are bound to the type here.
            dBindTypeCotisArticle.DataMember = "Articles"
            dBindDetailsCoupDurVolailles.DataMember = "DetailsCoupDurVolaille"

            'Donnees du bas
            Me.hgrGeneral.Panel.Controls.Add(panBovins)
            panBovins.Location = New System.Drawing.Point(panBovins.Location.X,
                                                          panBovins.Location.Y + 25)

            Me.hgrGeneral.Panel.Controls.Add(panOvinsCaprins)
            panOvinsCaprins.Location = New System.Drawing.Point(panOvinsCaprins.Location.X,
                                                          panOvinsCaprins.Location.Y + 25)
            Me.hgrGeneral.Panel.Controls.Add(panVolailles)
            panVolailles.Location = New System.Drawing.Point(panVolailles.Location.X,
                                                          panVolailles.Location.Y + 25)

            ' MajAffiche ends by calling MajButtons itself, so the button state is computed twice
            ' here.
            MajAffiche()

            MajButtons()

        End Sub

        ''' <summary>
        ''' Runs only for a new type. Each of the four combos takes its first entry, and EndEdit
        ''' pushes those selections into the working object. For example, organism ALSVO gets
        ''' department 67 and mode of selection LIAV, because those entries come first in the lists
        ''' built by LoadCombos.
        ''' </summary>
        Private Sub MajTypeCotisation_FormLoaded(sender As Object,
                                                 e As EventArgs) Handles MyBase.FormLoaded

            If _Mode = ModeMajObjet.Creation Then

                cmbPrestation.SelectFirstItem()
                cmbDepartement.SelectFirstItem()
                cmbSousType.SelectFirstItem()
                cmbModeSelection.SelectFirstItem()
                dBindTypeCotisation.EndEdit()

            End If

        End Sub

        Private Sub btnFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFermer.Click

            ' A Yes answer saves, and No reloads the stored state, discarding the edits. Cancel,
            ' or a save that fails, keeps the form open.
            Dim reponse As UserMessageResponse = CheckSaveState()

            If reponse = UserMessageResponse.Cancel Then

                Return

            End If

            ' If the object is still dirty after Save, the write did not take effect, and
            ' returning leaves the form open with the edits kept.
            If reponse = UserMessageResponse.Yes Then

                Save()

                If _TypeCotisation IsNot Nothing AndAlso _TypeCotisation.IsDirty Then

                    Return

                End If

            Else

                ' Reached for No, which CheckSaveState also returns when the object is clean or
                ' the user lacks the right to save. Any leftover edits are then discarded without
                ' a prompt.
                Reload()

            End If

            Me.Close()

        End Sub

        ''' <summary>
        ''' Restores the stored state and raises Refresh, so the caller can re-read the object after
        ''' the edits are thrown away.
        ''' </summary>
        Private Sub Btn_Annuler_Click(sender As Object, e As EventArgs) Handles Btn_Annuler.Click

            CursorSetHourglass()

            Reload()

            OnTypeCotisationUpdated(New TypeCotisationUpdatedEventArgs(_TypeCotisation,
                                                                       ActionRealiseSurObjet.Refresh))

            CursorSetDefaut()

        End Sub

        Private Sub Btn_Enregistrer_Click(sender As Object, e As EventArgs) Handles Btn_Enregistrer.Click

            CursorSetHourglass()

            ' Save manages the hourglass cursor itself and resets it before returning, so the
            ' default cursor set here comes a second time.
            Save()

            CursorSetDefaut()

        End Sub


        ''' <summary>
        ''' Handling the event keeps the grid from showing its default error dialog when a cell
        ''' value cannot be converted, and Cancel drops the bad input.
        ''' </summary>
        Private Sub dgwArticles_DataError(sender As Object,
                                          e As DataGridViewDataErrorEventArgs) Handles dgwArticles.DataError

            e.Cancel = True

        End Sub

        Private Sub dGridDetailsCoupDurVolaille_DataError(sender As Object,
                                                          e As DataGridViewDataErrorEventArgs) Handles dGridDetailsCoupDurVolailles.DataError

            e.Cancel = True

        End Sub

#End Region

#Region " BindingSource Events "

        ''' <summary>
        ''' Each row the article grid adds is created by the working object's NewArticle, not by the
        ''' default constructor of the list's item type.
        ''' </summary>
        Private Sub dBindTypeCotisArticle_AddingNew(sender As Object,
                                                    e As System.ComponentModel.AddingNewEventArgs) Handles dBindTypeCotisArticle.AddingNew

            e.NewObject = _TypeCotisation.NewArticle()

        End Sub

        Private Sub dBindTypeCotisArticle_ListChanged(sender As Object,
                                                      e As System.ComponentModel.ListChangedEventArgs) Handles dBindTypeCotisArticle.ListChanged

            ' The header shows the current row count after every list change; with three articles
            ' it reads "Nb. articles : 3".
            hgrArticles.ValuesPrimary.Description = "Nb. articles : {0}".ToFormatInvariant(dBindTypeCotisArticle.Count)

        End Sub

        Private Sub dBindDetailCoupDurVolailles_AddingNew(sender As Object, e As System.ComponentModel.AddingNewEventArgs) Handles dBindDetailsCoupDurVolailles.AddingNew

            ' Rows added in the coup dur volaille grid come from NewDetailCoupDurVolaille on the
            ' working object.
            e.NewObject = _TypeCotisation.NewDetailCoupDurVolaille()

        End Sub

#End Region

#Region " Objet Events "

        Private Sub ck_AvecArticleFacultatif_CheckedChanged(sender As Object, e As EventArgs) Handles ck_AvecArticleFacultatif.CheckedChanged

            MajAffiche()

        End Sub

        ''' <summary>
        ''' These four checkboxes each enable a companion editor. MajAffiche recomputes their
        ''' enabled state, and the three Refresh calls repaint those editors at once.
        ''' </summary>
        Private Sub chk_CheckedChanged(sender As Object, e As EventArgs) Handles chkRemiseN98.CheckedChanged,
                                                                                 chkAvecRemiseElect.CheckedChanged,
                                                                                 ckForceDateCreation.CheckedChanged,
                                                                                 ckCaisseCoupDurVolailles.CheckedChanged

            MajAffiche()

            txtRemiseElect.Refresh()
            txtFranchiseN98.Refresh()
            txtDtCreationForcee.Refresh()

        End Sub

        Private Sub _TypeCotisation_DataStateChanged(sender As Object,
                                                     e As DataStateChangedEventArgs)

            MajButtons()

        End Sub

#End Region

#Region " Private Methods "

        ''' <summary>
        '''     Charge les items des combos
        ''' </summary>
        ''' 
        ''' -------------------------------------------------------------------------------
        Private Sub LoadCombos()

            ' Fills every list the form binds to, from reference dictionaries and from database
            ' loads keyed on the species code, organism code and campaign of the working object.
            If _TypeCotisation IsNot Nothing Then

                '------------------------------------------------------------------------------------------------------------------------------------------
                ' MODE DE DECOMPTE DE LA QUANTITE
                '------------------------------------------------------------------------------------------------------------------------------------------

                Dim CotDecompteModeDictionary As CotisationModeDecompteDictionary = CotisationModeDecompteDictionary.NewInstance()
                Dim cotisModeDecompteCollection As New RefDiversComboItemCollection()

                ' Every mode of counting is offered, whatever the species or organism.
                For Each refDiv As RefFacturationDivers In CotDecompteModeDictionary.Values
                    cotisModeDecompteCollection.Add(refDiv)
                Next

                dBindModeDecompte.DataSource = cotisModeDecompteCollection

                '------------------------------------------------------------------------------------------------------------------------------------------
                ' COMBO ORGANISME PRESTATION
                '------------------------------------------------------------------------------------------------------------------------------------------

                Dim dtDebAnneeCotis As Date = _TypeCotisation.Campagne.PremierJour
                Dim prestationsDisponibles As PrestationCollection

                Select Case _TypeCotisation.CodeEspece

                    Case "BO"

                        prestationsDisponibles = PrestationCollection.Load(_TypeCotisation.OrganismePrestation,
                                                                           dtDebAnneeCotis,
                                                                           "COBO")

                    Case "OC"

                        prestationsDisponibles = PrestationCollection.Load(_TypeCotisation.OrganismePrestation,
                                                                           dtDebAnneeCotis,
                                                                           "COOC")

                    Case "VO"

                        prestationsDisponibles = PrestationCollection.Load(_TypeCotisation.OrganismePrestation,
                                                                           dtDebAnneeCotis,
                                                                           "COVO")

                    ' Any species other than BO, OC or VO throws here, and the exception passes
                    ' out of Init.
                    Case Else

                        Throw New NotImplementedException("L'esp�ce <{0}> n'est pas g�r�e pour d�terminer les prestations � proposer.".ToFormatInvariant(_TypeCotisation.CodeEspece))

                End Select

                ' Each entry keeps the prestation id as its key, the label as its text and the
                ' Prestation object itself.
                Dim prestCollectionItem As New IntegerComboItemCollection

                For Each prestation As Prestation In prestationsDisponibles
                    prestCollectionItem.Add(prestation.IdPrestation, prestation.LibellePrestation, prestation)
                Next

                cmbPrestation.Initialize(prestCollectionItem)

                '------------------------------------------------------------------------------------------------------------------------------------------
                ' COMBO DEPARTEMENT SELECTION
                '------------------------------------------------------------------------------------------------------------------------------------------

                Dim listCotisDep As RefFacturationDiversCollection = RefFacturationDiversCollection.NewInstance()
                Dim dicDeptSelection As CotisationDeptSelectionDictionary = CotisationDeptSelectionDictionary.NewInstance()

                ' The order of the Add calls matters, because FormLoaded selects the first entry
                ' for a new type. CRAEL defaults to AL, ALSVO and GDS67 to 67. Organisms not
                ' listed here get an empty department list.
                Select Case _TypeCotisation.CodeOrganisme

                    Case "CRAEL", "GDSAL", "ATMRU", "CARAE", "CAIAE"

                        listCotisDep.Add(dicDeptSelection("AL"))
                        listCotisDep.Add(dicDeptSelection("67"))
                        listCotisDep.Add(dicDeptSelection("68"))

                    Case "ALSVO"

                        listCotisDep.Add(dicDeptSelection("67"))
                        listCotisDep.Add(dicDeptSelection("68"))
                        listCotisDep.Add(dicDeptSelection("AL"))
                        listCotisDep.Add(dicDeptSelection("TD"))

                    Case "GDS67", "EDE67"

                        listCotisDep.Add(dicDeptSelection("67"))

                End Select

                Dim cotisDepCollectionItem As New RefDiversComboItemCollection

                For Each refdiv As RefFacturationDivers In listCotisDep
                    cotisDepCollectionItem.Add(refdiv)
                Next

                cmbDepartement.Initialize(cotisDepCollectionItem)

                '------------------------------------------------------------------------------------------------------------------------------------------
                ' COMBO SOUS TYPE
                '------------------------------------------------------------------------------------------------------------------------------------------

                Dim listCotisSousType As RefFacturationDiversCollection = RefFacturationDiversCollection.NewInstance()
                Dim dicSousType As CotisationSousTypeDictionary = CotisationSousTypeDictionary.NewInstance()

                ' The sub-types depend on both the organism and the species. For example, CRAEL
                ' with BO offers COBO, IPG and FOIP, and a new type starts on COBO. Pairs not
                ' listed, such as EDE67 with OC, leave the list empty.
                Select Case _TypeCotisation.CodeOrganisme

                    Case "CAIAE"

                        Select Case _TypeCotisation.CodeEspece

                            Case "BO"

                                listCotisSousType.Add(dicSousType("COBO"))

                            Case "OC"

                                listCotisSousType.Add(dicSousType("COOC"))

                        End Select

                    Case "CRAEL", "CARAE"

                        Select Case _TypeCotisation.CodeEspece

                            Case "BO"

                                listCotisSousType.Add(dicSousType("COBO"))
                                listCotisSousType.Add(dicSousType("IPG"))
                                listCotisSousType.Add(dicSousType("FOIP"))

                            Case "OC"

                                listCotisSousType.Add(dicSousType("COOC"))

                        End Select

                    Case "ATMRU"

                        Select Case _TypeCotisation.CodeEspece

                            Case "BO"

                                listCotisSousType.Add(dicSousType("COBO"))

                            Case "OC"

                                listCotisSousType.Add(dicSousType("COOC"))

                        End Select

                    Case "EDE67"

                        Select Case _TypeCotisation.CodeEspece

                            Case "BO"

                                listCotisSousType.Add(dicSousType("IPG"))

                        End Select

                    Case "GDS67"

                        Select Case _TypeCotisation.CodeEspece

                            Case "BO"

                                listCotisSousType.Add(dicSousType("COBG"))
                                listCotisSousType.Add(dicSousType("GDS"))
                                listCotisSousType.Add(dicSousType("FOGD"))

                        End Select

                    Case "GDSAL"

                        Select Case _TypeCotisation.CodeEspece

                            Case "BO"

                                listCotisSousType.Add(dicSousType("COBG"))


                            Case "OC"

                                listCotisSousType.Add(dicSousType("COOG"))

                        End Select

                    Case "ALSVO"

                        Select Case _TypeCotisation.CodeEspece

                            Case "VO"

                                listCotisSousType.Add(dicSousType("COVO"))
                                listCotisSousType.Add(dicSousType("COVC"))
                                listCotisSousType.Add(dicSousType("COVL"))

                        End Select

                End Select

                Dim cotisSousTypeCollectionItem As New RefDiversComboItemCollection

                For Each refdiv As RefFacturationDivers In listCotisSousType
                    cotisSousTypeCollectionItem.Add(refdiv)
                Next

                cmbSousType.Initialize(cotisSousTypeCollectionItem)

                '------------------------------------------------------------------------------------------------------------------------------------------
                ' TARIFS
                '------------------------------------------------------------------------------------------------------------------------------------------

                Dim tarifCollectionItems As New IntegerComboItemCollection From {
                                                                                    {0, "[Tarifs multiples]", 0}
                                                                                }

                Dim dateTarif As DateOnly

                ' Tariffs are looked up on the forced value date when ForcerDateValeur is set, and
                ' otherwise on the first day of the campaign.
                If _TypeCotisation.ForcerDateValeur Then

                    dateTarif = _TypeCotisation.DateValeurForcee

                Else

                    dateTarif = DateOnly.FromDateTime(_TypeCotisation.Campagne.PremierJour)

                End If

                Dim listTarifs As TarifArticleCollection = TarifArticleCollection.Load(dateTarif, _TypeCotisation.OrganismePrestation, GallaTor.Objets.Core.TriState.True)

                For Each tarif As TarifArticle In listTarifs

                    tarifCollectionItems.Add(tarif.IdTarifArticle, tarif.LibelleReferencePrixHT, tarif)

                Next

                dBindTarifs.DataSource = tarifCollectionItems

                '------------------------------------------------------------------------------------------------------------------------------------------
                ' MODE DE SELECTION
                '------------------------------------------------------------------------------------------------------------------------------------------

                Dim listCotisModeSelection As RefFacturationDiversCollection = RefFacturationDiversCollection.NewInstance()
                Dim dicCotisModeSelection As CotisationModeSelectionDictionary = CotisationModeSelectionDictionary.NewInstance()

                ' Only the species decides the modes of selection. BO offers LB then SQ, so a new
                ' bovine type starts on LB.
                Select Case _TypeCotisation.CodeEspece

                    Case "BO"

                        listCotisModeSelection.Add(dicCotisModeSelection("LB"))
                        listCotisModeSelection.Add(dicCotisModeSelection("SQ"))

                    Case "OC"

                        listCotisModeSelection.Add(dicCotisModeSelection("DTOC"))

                    Case "VO"

                        listCotisModeSelection.Add(dicCotisModeSelection("LIAV"))

                End Select

                Dim cotisModeSelectionCollectionItem As New RefDiversComboItemCollection

                For Each refdiv As RefFacturationDivers In listCotisModeSelection
                    cotisModeSelectionCollectionItem.Add(refdiv)
                Next

                cmbModeSelection.Initialize(cotisModeSelectionCollectionItem)

                '------------------------------------------------------------------------------------------------------------------------------------------
                ' COMBO Type VOLAILLE DE REFERENCE pour le coup dur volaille
                '------------------------------------------------------------------------------------------------------------------------------------------

                Dim DicEspeceAtmVolaillePourCoupdurVolaille As EspeceAtmVolailleDictionary = EspeceAtmVolailleDictionary.NewInstance()

                ' The reference poultry list is bound whatever the species; it is used by the coup
                ' dur volaille details.
                dBindTypeVolaille.DataSource = DicEspeceAtmVolaillePourCoupdurVolaille.Values

            End If

        End Sub

        ''' <summary>
        '''     Affiche ou non l'info message
        ''' </summary>
        ''' 
        ''' -------------------------------------------------------------------------------
        Private Sub MajAffiche()

            ' Recomputes the warning panel, the banner and the enabled or visible state of every
            ' editor from the working object's flags, and calls MajButtons at the end. The
            ' checkbox handlers and Reload call it again after each change.
            If _TypeCotisation IsNot Nothing Then

                'Gestion du message relatif aux droits sur le type de cotisation.
                Pan_AvertModifInterdite.Visible = ((Not _TypeCotisation.IsAllowedModification And Not _TypeCotisation.IsReadOnly) Or _TypeCotisation.EstUtilise)

                ' The rights message takes precedence. With no modification right, not read-only
                ' and in use, the label shows the rights text, not the in-use text.
                If Not _TypeCotisation.IsAllowedModification And Not _TypeCotisation.IsReadOnly Then

                    Lbl_Avertissement.Text = "ATTENTION : Ce type de cotisation n'est pas modifiable car vous ne disposez pas de droits de type <{0}>.".ToFormatInvariant(_TypeCotisation.Organisme.LibelleCourt)

                ElseIf _TypeCotisation.EstUtilise Then

                    Lbl_Avertissement.Text = "ATTENTION : Ce type de cotisation est utilis� au niveau de certaines cotisations et n'est par cons�quent plus modifiable."

                End If

                If _Mode = ModeMajObjet.Creation Then

                    BanniereTitre = "Ajout d'un nouveau type de cotisation "

                Else

                    BanniereTitre = "Mise � jour du type de cotisation n�{0}".ToFormatInvariant(_TypeCotisation.IdTypeCotisation)

                End If

                Dim allowModif As Boolean

                ' A type already in use, or a read-only one, can never be edited. For example, a
                ' new type with IsAllowedAjout True that is neither in use nor read-only gets
                ' allowModif True even when IsAllowedModification is False.
                If _Mode = ModeMajObjet.Creation Then

                    allowModif = (Not _TypeCotisation.EstUtilise And _TypeCotisation.IsAllowedAjout And Not _TypeCotisation.IsReadOnly)

                Else

                    allowModif = (Not _TypeCotisation.EstUtilise And _TypeCotisation.IsAllowedModification And Not _TypeCotisation.IsReadOnly)

                End If

                Select Case _TypeCotisation.CodeOrganisme


                    Case "CRAEL", "ALSVO", "GDSAL"

                        cmbDepartement.ListeEnabled = allowModif

                    ' For GDS67 and EDE67 the department is forced to 67 on each call, and its
                    ' combo is locked whatever the rights.
                    Case "GDS67", "EDE67"

                        _TypeCotisation.CodeDepartementSelection = "67"
                        cmbDepartement.ListeEnabled = False

                    Case Else

                        cmbDepartement.ListeEnabled = allowModif

                End Select

                ' At most one species panel is visible at a time; an unknown species code hides
                ' all three.
                Select Case _TypeCotisation.CodeEspece

                    Case "BO"

                        panBovins.Visible = True
                        panOvinsCaprins.Visible = False
                        panVolailles.Visible = False

                    Case "OC"

                        panBovins.Visible = False
                        panOvinsCaprins.Visible = True
                        panVolailles.Visible = False

                    Case "VO"

                        panBovins.Visible = False
                        panOvinsCaprins.Visible = False
                        panVolailles.Visible = True

                    Case Else

                        panBovins.Visible = False
                        panOvinsCaprins.Visible = False
                        panVolailles.Visible = False

                End Select

                cmbModeSelection.ListeEnabled = allowModif
                cmbSousType.ListeEnabled = allowModif
                cmbPrestation.ListeEnabled = allowModif

                ck_AvecArticleFacultatif.Enabled = allowModif
                ' The optional-article title is visible whenever its box is checked, but it can
                ' only be edited when allowModif also holds.
                txtTitreArticleFacultatif.Visible = ck_AvecArticleFacultatif.Checked
                txtTitreArticleFacultatif.TextEnabled = allowModif
                txtLibelle.TextEnabled = allowModif

                txtNbBovinMin.TextEnabled = allowModif
                txtNbBovinMax.TextEnabled = allowModif
                ck_NbBovinsArrondi.Enabled = allowModif
                ckAvecCotisationCPB.Enabled = allowModif
                ckAvecVeauxCPB.Enabled = allowModif
                chkAvecRemiseElect.Enabled = allowModif
                ' Dependent editors need both the rights and their own checkbox. With allowModif
                ' True and chkAvecRemiseElect unchecked, txtRemiseElect stays disabled.
                txtRemiseElect.TextEnabled = allowModif And chkAvecRemiseElect.Checked
                chkRemiseN98.Enabled = allowModif
                txtFranchiseN98.TextEnabled = allowModif And chkRemiseN98.Checked
                ckAvecForfaitNotifElec.Enabled = allowModif
                ckAvecFacturationBouclesNaisBovin.Enabled = allowModif
                ckAvecFacturationN10.Enabled = allowModif
                ckAvecFacturationN98.Enabled = allowModif
                ckAvecFactMouvements.Enabled = allowModif
                ckAvecFacturationR2.Enabled = allowModif
                ckAvecFacturationR2Elec.Enabled = allowModif
                ckAvecFacturationR2Conv.Enabled = allowModif

                dtRechActifsOC.DateEnabled = allowModif
                chkOnlyActifsDateJour.Enabled = allowModif
                ckForfaitNotifElecOC.Enabled = allowModif
                ckAvecDocCircOC.Enabled = allowModif

                ckForfElevVolailles.Enabled = allowModif
                ckDetailVolailles.Enabled = allowModif
                ckForceDateCreation.Enabled = allowModif
                txtDtCreationForcee.DateEnabled = allowModif And ckForceDateCreation.Checked
                ckUseDtMiseFact.Enabled = allowModif
                ckCaisseCoupDurVolailles.Enabled = allowModif
                ' The coup dur details grid is hidden while its checkbox is off. When visible, it
                ' is still locked without editing rights.
                dGridDetailsCoupDurVolailles.Visible = ckCaisseCoupDurVolailles.Checked
                dGridDetailsCoupDurVolailles.Enabled = allowModif And ckCaisseCoupDurVolailles.Checked

                'On autorise ou interdit les suppressions et ajouts de lignes articles dans le datagridview
                With dgwArticles

                    ' With no rights, the article grid cannot add or delete rows and is fully
                    ' read-only.
                    .AllowUserToAddRows = allowModif
                    .AllowUserToDeleteRows = allowModif

                    .ReadOnly = Not allowModif

                End With

                MajButtons()

            End If

        End Sub

        ''' <summary>
        '''     Gere l'etat disable des boutons
        ''' </summary>
        ''' 
        ''' -------------------------------------------------------------------------------
        Private Sub MajButtons()

            ' Save and Cancel always share one state. They are enabled only when the object is
            ' dirty, not in use, not read-only, and the add right (for a new type) or the modify
            ' right (otherwise) is present.
            If _TypeCotisation Is Nothing Then

                Btn_Enregistrer.Enabled = False
                Btn_Annuler.Enabled = False

            Else

                Dim actionPossible As Boolean

                If _Mode = ModeMajObjet.Creation Then

                    actionPossible = _TypeCotisation.IsDirty _
                                    And Not _TypeCotisation.EstUtilise _
                                    And _TypeCotisation.IsAllowedAjout _
                                    And Not _TypeCotisation.IsReadOnly

                Else

                    actionPossible = _TypeCotisation.IsDirty _
                                    And Not _TypeCotisation.EstUtilise _
                                    And _TypeCotisation.IsAllowedModification _
                                    And Not _TypeCotisation.IsReadOnly
                End If

                Btn_Enregistrer.Enabled = actionPossible
                Btn_Annuler.Enabled = actionPossible

            End If

        End Sub

        ''' <summary>
        ''' The object is reloaded only when its DataState is not Read. Property change events are
        ''' switched off during the reload, then one ResetCurrentItem makes the bound controls read
        ''' every value again. MajAffiche then recomputes the screen from the restored flags.
        ''' </summary>
        Private Sub Reload()

            CursorSetHourglass()

            If _TypeCotisation IsNot Nothing _
               AndAlso _TypeCotisation.DataState <> DataState.Read Then

                _TypeCotisation.RaisePropertyChangeEvents = False
                _TypeCotisation.Reload()
                _TypeCotisation.RaisePropertyChangeEvents = True

            End If

            dBindTypeCotisation.ResetCurrentItem()

            MajAffiche()

            CursorSetDefaut()

        End Sub

        ''' <summary>
        ''' When SaveToDatabase returns False, nothing is reloaded, no event is raised and the mode
        ''' stays the same.
        ''' </summary>
        Private Sub Save()

            If _TypeCotisation IsNot Nothing Then

                CursorSetHourglass()

                ' The article and coup dur rows being edited are committed before the parent, so
                ' pending grid input is part of the save.
                dBindTypeCotisArticle.EndEdit()
                dBindDetailsCoupDurVolailles.EndEdit()
                dBindTypeCotisation.EndEdit()

                ' After a successful write, the object is reloaded from storage before the event
                ' is raised, so subscribers receive the stored state.
                If _TypeCotisation.SaveToDatabase() Then

                    Reload()

                    ' The action is chosen before the mode changes: the first save of a new type
                    ' reports Ajout, and each later save reports Modification.
                    If _Mode = ModeMajObjet.Creation Then

                        OnTypeCotisationUpdated(New TypeCotisationUpdatedEventArgs(_TypeCotisation,
                                                                                   ActionRealiseSurObjet.Ajout))

                    Else

                        OnTypeCotisationUpdated(New TypeCotisationUpdatedEventArgs(_TypeCotisation,
                                                                                   ActionRealiseSurObjet.Modification))

                    End If

                    _Mode = ModeMajObjet.Modification

                End If

                CursorSetDefaut()

            End If

        End Sub

        ''' <summary>
        ''' Prompts only when the object is dirty and the user may save it: the add right for a new
        ''' type, the modify right otherwise. Nothing, a clean object or missing rights all give No,
        ''' which btnFermer treats as discard and close.
        ''' </summary>
        Private Function CheckSaveState() As UserMessageResponse

            If _TypeCotisation Is Nothing Then

                Return UserMessageResponse.No

            End If

            If _TypeCotisation.IsDirty Then

                If _Mode = ModeMajObjet.Creation Then

                    If _TypeCotisation.IsAllowedAjout And
                       Not _TypeCotisation.IsReadOnly Then

                        Return UserMessage.MessageQuestion(MessageQuestionType.YesNoCancel,
                                                            "Valider la cr�ation ?",
                                                            "Ce type de cotisation est sur le point d'�tre cr��. Voulez-vous enregistrer cette cr�ation avant de poursuivre ?")

                    End If

                ElseIf _TypeCotisation.IsAllowedModification And
                       Not _TypeCotisation.IsReadOnly Then

                    Return UserMessage.MessageQuestion(MessageQuestionType.YesNoCancel,
                                                        "Valider les modifications ?",
                                                        "Ce type de cotisation a �t� modififi�. Voulez-vous enregistrer ces modifications avant de poursuivre ?")

                End If

            End If

            Return UserMessageResponse.No

        End Function

#End Region

    End Class

End Namespace
