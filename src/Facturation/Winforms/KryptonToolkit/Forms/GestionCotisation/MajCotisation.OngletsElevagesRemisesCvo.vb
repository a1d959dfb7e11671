' Drives the enabled, visible and text state of the edition buttons and of the Elevages, Remises
' and C.V.O tabs of the cotisation form, and reloads source data into the cotisation being edited.
' The MajAffiche_ methods read the shared _Cotisation field (and _Article for ovins and caprins),
' only set control states, and return early when those fields are Nothing. Click handlers ask
' _Cotisation to reload its livre des bovins, notification, stock N98, UBE or recensement data,
' then call dBindCotisation.ResetCurrentItem so the bound controls show the new values. Most
' inputs lock once CotisationValidee is true, and titles and error messages refer to the year
' before Annee.
#Region "Imports"

Imports GallaTor.Objets.Extensions
Imports GallaTor.Extensions
Imports GallaTor.Logging
Imports GallaTor.UI.Core
Imports GallaTor.Winforms.KryptonToolkit.Forms

Imports Lordaren.Core
Imports Lordaren.Core.Entities
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Editions
Imports Lordaren.Facturation.Parametres
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.CompteTiers
Imports Lordaren.Elevage.Objets
Imports Lordaren.Elevage.Objets.Arsoe
Imports Lordaren.Elevage.Objets.Arsoe.Statistiques
Imports Lordaren.Elevage.Objets.Statistiques
Imports Lordaren.Elevage.Objets.GestionCheptel

#End Region

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
	Partial Public NotInheritable Class MajCotisation
		Inherits BaseForm
		Implements IMajCotisationForm

#Region "Mise à jour des boutons enabled"

         ''' <summary>
         ''' Sets the edition button states from the invoice and from the edition selected in
         ''' dBindEditions; with no cotisation or no invoice nothing changes, so the buttons keep
         ''' their previous state.
         ''' </summary>
         Private Sub MajBoutons_Editions()
            If _Cotisation Is Nothing OrElse _Cotisation.Facture Is Nothing Then Return

            With _Cotisation.Facture
                ' Anomaly letter printing is disabled only for organisme code "GDS67".
                btnPrintLettreAnomalieCheque.Enabled = .CodeOrganisme <> "GDS67"
                ' Printing the title detail needs a titre and no existing copy-titre edition.
                btnImprDetailTitre.Enabled = .HasTitre And Not .HasEditionCopieTitre
            End With

            Dim currentEdition As EditHistoViewFact = dBindEditions.Current

            ' Without a current edition, or with one whose suivi is not defined, the delete,
            ' re-edit and relance buttons are all disabled.
            If currentEdition Is Nothing OrElse Not currentEdition.IsDefinedSuivi Then
                btnSupprimerEdition.Enabled = False
                btnReeditionEdition.Enabled = False
                btnEditionRelance.Enabled = False
            Else
                ' A relance needs the edition to allow additions and an amount still unpaid; a
                ' RestePayer of 0 keeps the button disabled.
                btnEditionRelance.Enabled = dBindEditions.Count > 0 And currentEdition.IsAllowedAjout And _Cotisation.Facture.RestePayer > 0
                ' Only the edition of the last rank can be deleted, and only if it allows
                ' deletion.
                btnSupprimerEdition.Enabled = currentEdition.EstDernierRang And currentEdition.IsAllowedSuppression
                ' Re-edition depends on the edition's model, not on the cotisation.
                btnReeditionEdition.Enabled = currentEdition.Modele.HasReedition
            End If

        End Sub

#End Region

#Region "Remise de Fin d'Année"

#Region "Onglet Elevages"

#Region "Gestion du livre des bovins"

        ''' <summary>
        ''' Locks the livre des bovins inputs once the cotisation is validated and shows whether the
        ''' veaux de boucherie complement applies.
        ''' </summary>
        Private Sub MajAffiche_LivreBovins()
			If _Cotisation Is Nothing Then Return

			Dim bComplementVeauxSousMere As Boolean

			' The complement check runs only for a tiers of type Cheptel; a missing or other tiers
			' number leaves the box unchecked.
			If _Cotisation.NumeroTiers Is Nothing OrElse _Cotisation.NumeroTiers.TypeTiers <> TypeTiersEnum.Cheptel Then
				bComplementVeauxSousMere = False
			Else
				' Loads the complement type by its two codes and asks whether it is active for
				' this tiers at the cotisation's DateValeur.
				bComplementVeauxSousMere = TypeComplementCheptel.Load("FAIP_VXBOU", "CRAEL").IsComplementActif(_Cotisation.Tiers, _Cotisation.DateValeur)
			End If

			txtDtEditLivreBovin.DateEnabled = Not _Cotisation.CotisationValidee
			txtNbBovins.TextEnabled = Not _Cotisation.CotisationValidee

			' The rounding label appears only when the cotisation type rounds the cattle count,
			' which matches the rounding done in Btn_Actualiser_LivreBovin_Click.
			lblLivreBovinsNombreArrondi.Visible = _Cotisation.TypeCotisation.NombreBovinsArrondi

			txtNbPages.TextEnabled = Not _Cotisation.CotisationValidee
			Btn_Actualiser_LivreBovin.Enabled = Not _Cotisation.CotisationValidee

            chkElevageVeauxBoucherie.Checked = bComplementVeauxSousMere
            ' The veaux de boucherie panel is hidden for organisme "GDS67", the same code that
            ' disables the anomaly letter button.
            panElevageVeauxBoucherie.Visible = _Cotisation.CodeOrganisme <> "GDS67"
        End Sub

		''' <summary>
		''' Copies the date, cattle count and page count of the previous year's last livre des
		''' bovins edition into the cotisation.
		''' </summary>
		Private Sub Btn_Actualiser_LivreBovin_Click(sender As Object, e As EventArgs) Handles Btn_Actualiser_LivreBovin.Click
			If _Cotisation Is Nothing OrElse _Cotisation.Tiers Is Nothing OrElse _Cotisation.TypeCotisation Is Nothing Then Return

			Dim cheptel As Cheptel = _Cotisation.Tiers
			If cheptel Is Nothing Then
				UserMessage.MessageCritical("CHEPTEL NON TROUVE", "Les données du cheptel '{0}' n'ont pas pû être chargées.", _Cotisation.NumeroTiers)
				Return
			End If

			Dim typeCotisation = _Cotisation.TypeCotisation

			' Asks the cheptel for its last livre des bovins edition of the year before Annee; for
			' example, Annee 2016 reads the 2015 edition.
			Dim edit As HistoArsoeEdit = cheptel.EditionsArsoe.GetLastEditionLivreBovin(_Cotisation.Annee - 1, False)

			' When no edition is found, the cotisation keeps its current values and an error is
			' shown.
			If edit Is Nothing Then
                UserMessage.MessageCritical("EDITION NON TROUVEE", "Aucune édition de livre des bovins n'a pû être chargée pour la campagne '{0}'.", (_Cotisation.Annee - 1).Notation4Chiffres)
                Return
            End If

            _Cotisation.DateEditionLivreBovin = edit.DateHeureEdition
                ' Both branches pass the count through CInt, which rounds a fractional value half
                ' to even (12.5 gives 12, 13.5 gives 14) before the Decimal conversion; Arrondi(0)
                ' is applied only when the cotisation type asks for rounded counts.
                _Cotisation.NombreBovins = If(typeCotisation.NombreBovinsArrondi, CDec(CInt(edit.NombreBovinsValide)).Arrondi(0), CDec(CInt(edit.NombreBovinsValide)))
                ' CByte throws an OverflowException if the edition reports more than 255 pages.
                _Cotisation.NombrePagesLivreBovins = CByte(edit.NombrePages)
                ' The cotisation properties were set directly, so the binding source must be reset
                ' for the bound text boxes to show them.
                dBindCotisation.ResetCurrentItem()
		End Sub

#End Region

#Region "Gestion des Statistiques sur les Notifications"

        ''' <summary>
        ''' Locks the notification counters and their refresh button once the cotisation is
        ''' validated, and titles the panel with the year before Annee.
        ''' </summary>
        Private Sub MajAffiche_StatNotifs()
			If _Cotisation Is Nothing Then Return

			Txt_NbMvtPapier.Enabled = Not _Cotisation.CotisationValidee
			txt_NbMvtElectronique.Enabled = Not _Cotisation.CotisationValidee
			Txt_NbMvtIgnore.Enabled = Not _Cotisation.CotisationValidee
			Btn_Actualiser_NotifMvt.Enabled = Not _Cotisation.CotisationValidee

			lblTitreStatNotifs.Text = "Etat des notifications pour la campagne {0}".ToFormatInvariant((_Cotisation.Annee - 1).Notation4Chiffres)
		End Sub

		Private Sub Btn_Actualiser_NotifMvt_Click(sender As Object, e As EventArgs) Handles Btn_Actualiser_NotifMvt.Click
			If _Cotisation Is Nothing OrElse _Cotisation.Tiers Is Nothing Then Return

			Dim cheptel As Cheptel = _Cotisation.Tiers
			If cheptel Is Nothing Then
				UserMessage.MessageCritical("CHEPTEL NON TROUVE", "Les données du cheptel '{0}' n'ont pas pû être chargées.", _Cotisation.NumeroTiers)
				Return
			End If

			' ChargerMouvements updates the cotisation's counters itself; the returned statistic
			' is only used to detect a failed load.
			Dim stat As StatTypeNotif = _Cotisation.ChargerMouvements()

			' On Nothing an error is shown and the binding is not refreshed.
			If stat Is Nothing Then
                UserMessage.MessageCritical("STATISTIQUE NON TROUVEE", "Aucune statistique de notification n'a pû être chargée pour la campagne '{0}'.", (_Cotisation.Annee - 1).Notation4Chiffres)
                Return
            End If

            dBindCotisation.ResetCurrentItem()
		End Sub

#End Region

#End Region

#Region "Onglet Remises"

#Region "Onglet Remise"

		''' <summary>
		''' Here only the remise quantity depends on validation.
		''' </summary>
		Private Sub MajAffiche_Remise()
			If _Cotisation Is Nothing Then Return

			txtQuantiteRemise.TextEnabled = Not _Cotisation.CotisationValidee
		End Sub

#End Region

#Region "Onglet Remise Stock N98"

		Private Sub MajAffiche_RemiseStockN98()
            If _Cotisation Is Nothing Then Return

            ' The stock N98 quantity stays editable until validation, while the franchise and
            ' reimbursed-stock fields are read-only in every case.
            dtxtStockN98.TextEnabled = Not _Cotisation.CotisationValidee
			dtxtFranchise.TextEnabled = False
			dtxtStockN98Rembourse.TextEnabled = False
			btnRechargerStockN98.Enabled = Not _Cotisation.CotisationValidee
			' The label names the year before Annee and that year's DernierJour date, so Annee
			' 2016 shows 2015.
			lblStockN98.Text = "Stock N98 livré en {0} et non utilisé au {1}".ToFormatInvariant((_Cotisation.Annee - 1).Notation4Chiffres, (_Cotisation.Annee - 1).DernierJour.ToShortDateString)
		End Sub

		Private Sub btnRechargerStockN98_Click(sender As Object, e As EventArgs) Handles btnRechargerStockN98.Click
			If _Cotisation Is Nothing OrElse _Cotisation.Tiers Is Nothing Then Return

			Dim cheptel As Cheptel = _Cotisation.Tiers
			If cheptel Is Nothing Then
				UserMessage.MessageCritical("CHEPTEL NON TROUVE", "Les données du cheptel '{0}' n'ont pas pû être chargées.", _Cotisation.NumeroTiers)
				Return
			End If

			' ChargerStockN98 refreshes the cotisation; the returned collection only signals
			' whether loading succeeded.
			Dim lsnb As BoucleNaissBovinCollection = _Cotisation.ChargerStockN98()

			If lsnb Is Nothing Then
				UserMessage.MessageCritical("STOCK N98 NON CHARGE", "Aucun stock de boucles N98 n'a pû être chargé pour la campagne '{0}'.", (_Cotisation.Annee - 1).Notation4Chiffres)
				Return
			End If

			dBindCotisation.ResetCurrentItem()
		End Sub

#End Region

#Region "Onglet CVO"

#Region "Onglet CVO Bovins"

		Private Sub MajAffiche_CvoBovins()
			If _Cotisation Is Nothing Then Return

			' The UBE inputs, the refresh button and the CVO checkbox stay open only while
			' CotisationValidee, HasDetteCvoTransfereAtm, HasCvoRetiree and FactureAnnule are all
			' false.
			dtxtUbeVache.TextEnabled = Not _Cotisation.CotisationValidee And Not _Cotisation.HasDetteCvoTransfereAtm And Not _Cotisation.HasCvoRetiree And Not _Cotisation.FactureAnnule
			dtxtUbeAutresBovins.TextEnabled = Not _Cotisation.CotisationValidee And Not _Cotisation.HasDetteCvoTransfereAtm And Not _Cotisation.HasCvoRetiree And Not _Cotisation.FactureAnnule
			' The total UBE field is never editable.
			dtxtUbeBovins.TextEnabled = False
			btnRechargerCvoBovins.Enabled = Not _Cotisation.CotisationValidee And Not _Cotisation.HasDetteCvoTransfereAtm And Not _Cotisation.HasCvoRetiree And Not _Cotisation.FactureAnnule
			ckAvecCvoBovins.Enabled = Not _Cotisation.CotisationValidee And Not _Cotisation.HasDetteCvoTransfereAtm And Not _Cotisation.HasCvoRetiree And Not _Cotisation.FactureAnnule

			lblTitreCvoBovins.Text = "C.V.O Bovins - Calcul des UBE pour la campagne {0}".ToFormatInvariant((_Cotisation.Annee - 1).Notation4Chiffres)

			Dim montantCvoHT As Decimal
			Dim cotArt As CotisationArticle = Nothing

			' The displayed HT amount comes from the "CVOB" article in ArticlesTous; when that
			' article is absent, zero is shown.
			If _Cotisation.ArticlesTous.ContainsKey("CVOB") Then
				cotArt = _Cotisation.ArticlesTous.Item("CVOB")
			End If

			montantCvoHT = If(cotArt Is Nothing, 0, cotArt.Net.HT)

			lblTxtMontantCvoBovinHT.Text = montantCvoHT.ToCurrencyString(2)
			' The choice between calculated and forfait CVO is shown only from campaign 2015 on;
			' for campaign 2014 the radios and forfait texts are hidden.
			radCvoBovin.Visible = (_Cotisation.Campagne >= 2015)
			radCvoBovinForfait.Visible = (_Cotisation.Campagne >= 2015)
			lblTxtMontantForfaitCvoBovinHT.Visible = (_Cotisation.Campagne >= 2015)
			lblMessageCVOForfaitBovin.Visible = (_Cotisation.Campagne >= 2015)

			' The branch is picked by comparing CvoBovin.HT with MontantCvoForfaitHT, with
			' equality favouring the forfait, while the amount written into the message is the
			' CVOB article amount computed above; for example, 40.00 against a 50.00 forfait gives
			' the forfait message.
			lblMessageCVOForfaitBovin.Text = If(_Cotisation.CvoBovin.HT <= _Cotisation.MontantCvoForfaitHT, _
			                             "Le montant C.V.O HT calculé ({0:C2}) est inférieur ou égal au montant du forfait C.V.O Bovin ({1:C2}). C'est donc le forfait qui doit s'appliquer.".ToFormat(montantCvoHT, _Cotisation.MontantCvoForfaitHT), _
			                             "Le montant C.V.O HT calculé ({0:C2}) est supérieur au montant du forfait C.V.O Bovin ({1:C2}). C'est donc la C.V.O calculée qui doit s'appliquer.".ToFormat(montantCvoHT, _Cotisation.MontantCvoForfaitHT))

			' Unlike the UBE inputs, the radios do not depend on HasCvoRetiree.
			radCvoBovin.Enabled = Not _Cotisation.CotisationValidee And Not _Cotisation.HasDetteCvoTransfereAtm And Not _Cotisation.FactureAnnule
			radCvoBovinForfait.Enabled = Not _Cotisation.CotisationValidee And Not _Cotisation.HasDetteCvoTransfereAtm And Not _Cotisation.FactureAnnule
		End Sub

		''' <summary>
		''' Reloads the UBE data for the bovine CVO into the cotisation; the result of
		''' ChargerUbeBovins is only checked for Nothing before the binding is refreshed.
		''' </summary>
		Private Sub btnRechargerCvoBovins_Click(sender As Object, e As EventArgs) Handles btnRechargerCvoBovins.Click
			If _Cotisation Is Nothing OrElse _Cotisation.Tiers Is Nothing Then Return

			Dim cheptel As Cheptel = _Cotisation.Tiers
			If cheptel Is Nothing Then
				UserMessage.MessageCritical("CHEPTEL NON TROUVE", "Les données du cheptel '{0}' n'ont pas pû être chargées.", _Cotisation.NumeroTiers)
				Return
			End If

			Dim calcul As CalculUbe = _Cotisation.ChargerUbeBovins()

			If calcul Is Nothing Then
				UserMessage.MessageCritical("DONNEES C.V.O NON TROUVEE", "Aucune donnée de calcul C.V.O Bovins n'a pû être chargée pour la campagne '{0}'.", (_Cotisation.Annee - 1).Notation4Chiffres)
				Return
			End If

			dBindCotisation.ResetCurrentItem()
		End Sub

		''' <summary>
		''' Editing an UBE value re-runs the tab update so that the amount and the forfait message
		''' follow the new figures.
		''' </summary>
		Private Sub dtxtUbeVache_TextValueChanged(sender As Object, e As EventArgs) Handles dtxtUbeVache.ValueChanged
			MajAffiche_CvoBovins()
		End Sub

		Private Sub dtxtUbeAutresBovins_TextValueChanged(sender As Object, e As EventArgs) Handles dtxtUbeAutresBovins.ValueChanged
			MajAffiche_CvoBovins()
		End Sub

		Private Shared Sub MajAffiche_CvoForfaitBovin()
		End Sub

#End Region

#Region "Onglet CVO O/C"

		''' <summary>
		''' Explains the ovins/caprins forfait élevage, and only for species code "OC" with a known
		''' cotisation type.
		''' </summary>
		Private Sub MajAffiche_ForfaitELevageOC()
            If _Cotisation Is Nothing OrElse _Cotisation.TypeCotisation Is Nothing OrElse _Cotisation.CodeEspece <> "OC" Then Return

            Dim message As String = "Le forfait élevage est dû pour tous les détenteurs d'ovins et/ou caprins actifs au {0}"

            ' When the type counts only herds still active on the processing date, the sentence
            ' adds that condition; otherwise it simply ends with a full stop.
            message = If(_Cotisation.TypeCotisation.OnlyActifsDateJourTraitement, message & " et encore actifs au moment de la génération de cette cotisation.", message & ".")

            ' The {0} placeholder receives the type's DateRechercheActifOC as a short date.
            lblExplicationForfaitOC.Text = message.ToFormat(_Cotisation.TypeCotisation.DateRechercheActifOC.ToShortDateString)
        End Sub

        ''' <summary>
        ''' Shows the UBE coefficients and picks which ovine groups are visible from the article's
        ''' CodeModeDecompte.
        ''' </summary>
        Private Sub MajAffiche_CvoOvins()
			If _Cotisation Is Nothing OrElse _Article Is Nothing Then Return

            lblValeurUBEOvinRepro.Text = "x {0:N2}".ToFormat(_Cotisation.ValeurUbeOvinRepro)
            lblValeurUBEOvinEngr.Text = "x {0:N2}".ToFormat(_Cotisation.ValeurUbeOvinEngrais)

            ' "CVOO" shows both the reproducteur and engraissé rows, "CIOR" shows only
            ' reproducteurs, and "CIOE" shows only engraissés; any other code leaves the title and
            ' visibility as they were.
            Select Case _Article.CodeModeDecompte
                Case "CVOO"
                    lblCvoOvins.Text = "C.V.O Ovins"
                    lblTitreOvinsRepro.Visible = True
                    txtOvinReproLait.Visible = True
                    txtOvinReproViande.Visible = True
                    txtTotalOvinRepro.Visible = True
                    lblValeurUBEOvinRepro.Visible = True
                    txtUbeOvinRepro.Visible = True
                    lblTitreOvinsEngr.Visible = True
                    txtOvinsEngr.Visible = True
                    txtTotalOvinsEngr.Visible = True
                    lblValeurUBEOvinEngr.Visible = True
                    txtUbeOvinsEngr.Visible = True
                Case "CIOR"
                    lblCvoOvins.Text = "C.V.O Ovins Reproducteurs"
                    lblTitreOvinsRepro.Visible = True
                    txtOvinReproLait.Visible = True
                    txtOvinReproViande.Visible = True
                    txtTotalOvinRepro.Visible = True
                    lblValeurUBEOvinRepro.Visible = True
                    txtUbeOvinRepro.Visible = True
                    lblTitreOvinsEngr.Visible = False
                    txtOvinsEngr.Visible = False
                    txtTotalOvinsEngr.Visible = False
                    lblValeurUBEOvinEngr.Visible = False
                    txtUbeOvinsEngr.Visible = False
                Case "CIOE"
                    lblCvoOvins.Text = "C.V.O Ovins Engraissés"
                    lblTitreOvinsRepro.Visible = False
                    txtOvinReproLait.Visible = False
                    txtOvinReproViande.Visible = False
                    txtTotalOvinRepro.Visible = False
                    lblValeurUBEOvinRepro.Visible = False
                    txtUbeOvinRepro.Visible = False
                    lblTitreOvinsEngr.Visible = True
                    txtOvinsEngr.Visible = True
                    txtTotalOvinsEngr.Visible = True
                    lblValeurUBEOvinEngr.Visible = True
                    txtUbeOvinsEngr.Visible = True
            End Select
        End Sub

        ''' <summary>
        ''' Applies the same layout logic to caprins: "CVOC" shows both groups, "CICR" shows
        ''' reproducteurs, "CICE" shows engraissés, and other codes change nothing.
        ''' </summary>
        Private Sub MajAffiche_CvoCaprins()
            If _Cotisation Is Nothing OrElse _Article Is Nothing Then Return

            lblValeurUBECaprinRepro.Text = "x {0:N2}".ToFormat(_Cotisation.ValeurUbeCaprinRepro)
            lblValeurUBECaprinEngr.Text = "x {0:N2}".ToFormat(_Cotisation.ValeurUbeCaprinEngrais)

            Select Case _Article.CodeModeDecompte
                Case "CVOC"
                    lblCvoCaprins.Text = "C.V.O Caprins"
                    lblTitreCaprinsRepro.Visible = True
                    txtCaprinReproLait.Visible = True
                    txtCaprinReproViande.Visible = True
                    txtTotalCaprinRepro.Visible = True
                    lblValeurUBECaprinRepro.Visible = True
                    txtUbeCaprinRepro.Visible = True
                    lblTitreCaprinsEngr.Visible = True
                    txtCaprinsEngr.Visible = True
                    txtTotalCaprinsEngr.Visible = True
                    lblValeurUBECaprinEngr.Visible = True
                    txtUbeCaprinsEngr.Visible = True
                Case "CICR"
                    lblCvoCaprins.Text = "C.V.O Caprins Reproducteurs"
                    lblTitreCaprinsRepro.Visible = True
                    txtCaprinReproLait.Visible = True
                    txtCaprinReproViande.Visible = True
                    txtTotalCaprinRepro.Visible = True
                    lblValeurUBECaprinRepro.Visible = True
                    txtUbeCaprinRepro.Visible = True
                    lblTitreCaprinsEngr.Visible = False
                    txtCaprinsEngr.Visible = False
                    txtTotalCaprinsEngr.Visible = False
                    lblValeurUBECaprinEngr.Visible = False
                    txtUbeCaprinsEngr.Visible = False
                Case "CICE"
                    lblCvoCaprins.Text = "C.V.O Caprins Engraissés"
                    lblTitreCaprinsRepro.Visible = False
                    txtCaprinReproLait.Visible = False
                    txtCaprinReproViande.Visible = False
                    txtTotalCaprinRepro.Visible = False
                    lblValeurUBECaprinRepro.Visible = False
                    txtUbeCaprinRepro.Visible = False
                    lblTitreCaprinsEngr.Visible = True
                    txtCaprinsEngr.Visible = True
                    txtTotalCaprinsEngr.Visible = True
                    lblValeurUBECaprinEngr.Visible = True
                    txtUbeCaprinsEngr.Visible = True
            End Select
        End Sub

        ''' <summary>
        ''' The ovins/caprins CVO buttons and checkbox lock on validation, on a transferred CVO debt
        ''' or on a withdrawn CVO; FactureAnnule is not tested here.
        ''' </summary>
        Private Sub MajAffiche_CvoForfaitOC()
			If _Cotisation Is Nothing Then Return

			btnRechargerCvoOC.Enabled = Not _Cotisation.CotisationValidee And Not _Cotisation.HasDetteCvoTransfereAtm And Not _Cotisation.HasCvoRetiree
			btnAppliquerCvoForfaitOC.Enabled = Not _Cotisation.CotisationValidee And Not _Cotisation.HasDetteCvoTransfereAtm And Not _Cotisation.HasCvoRetiree
			ckAvecCvoOvinsCaprins.Enabled = Not _Cotisation.CotisationValidee And Not _Cotisation.HasDetteCvoTransfereAtm And Not _Cotisation.HasCvoRetiree
		End Sub

		Private Sub btnRechargerCvoOC_Click(sender As Object, e As EventArgs) Handles btnRechargerCvoOC.Click
			If _Cotisation Is Nothing OrElse _Cotisation.Tiers Is Nothing OrElse _Cotisation.TypeCotisation Is Nothing Then Return

			Dim cheptel As Cheptel = _Cotisation.Tiers
			If cheptel Is Nothing Then
				UserMessage.MessageCritical("CHEPTEL NON TROUVE", "Les données du cheptel 'FR {0}' n'ont pas pû être chargées.", _Cotisation.NumeroTiers)
				Return
			End If

			' Loads the cheptel's recensement through LoadMaxAnnee for the type's Campagne minus
			' one, rather than Annee minus one as the other reloads use.
			Dim oc As RecensementOC = RecensementOC.LoadMaxAnnee(cheptel, _Cotisation.TypeCotisation.Campagne - 1)
			' If LoadMaxAnnee returns Nothing, MajCvoOvinsCaprins takes the forfait path and shows
			' the forfait message.
			MajCvoOvinsCaprins(oc)
			dBindCotisation.ResetCurrentItem()
		End Sub

        Private Sub btnAppliquerCvoForfaitOC_Click(sender As Object, e As EventArgs) Handles btnAppliquerCvoForfaitOC.Click
            If _Cotisation Is Nothing Then Return
            ' Passing Nothing switches the CVO to the forfait basis.
            MajCvoOvinsCaprins(Nothing)
            dBindCotisation.ResetCurrentItem()
        End Sub

        ''' <summary>
        ''' Applies the recensement, or the forfait when rec is Nothing, and tells the user which
        ''' basis is now used; callers must check _Cotisation first, since it is dereferenced
        ''' without a test.
        ''' </summary>
        Private Sub MajCvoOvinsCaprins(rec As RecensementOC)
            Dim message As String

            _Cotisation.AppliquerCvoOvinsCaprins(rec)
            If rec Is Nothing Then
                message = "La C.V.O de cette cotisation est désormais calculée sur la base du forfait."
            Else
                ' The message names the recensement's AnneeBdni year.
                message = "La C.V.O de cette cotisation est désormais calculée sur la base recensement {0}.".ToFormatInvariant(rec.AnneeBdni.Notation4Chiffres)
            End If

            UserMessage.MessageInformation("Mise à jour effectuée.", message)
        End Sub

        ''' <summary>
        ''' Locks the recensement reload button and checkbox with the same conditions as
        ''' MajAffiche_CvoForfaitOC, and explains which amount applies.
        ''' </summary>
        Private Sub MajAffiche_CvoForfaitOC_2015()
			If _Cotisation Is Nothing Then Return

			btn_ReloadRecensement.Enabled = Not _Cotisation.CotisationValidee And Not _Cotisation.HasDetteCvoTransfereAtm And Not _Cotisation.HasCvoRetiree
			ckAvecCvoOvinsCaprins2015.Enabled = Not _Cotisation.CotisationValidee And Not _Cotisation.HasDetteCvoTransfereAtm And Not _Cotisation.HasCvoRetiree

			' Equality favours the forfait, so a 30.00 simulation against a 30.00 forfait gives
			' the forfait text.
			lblMessageCVOForfaitOvinsCaprins.Text = If(_Cotisation.SimulationCvoOvinCaprinHT <= _Cotisation.MontantCvoForfaitHT, _
				"Le montant C.V.O HT calculé ({0:C2}) est inférieur ou égal au montant du forfait C.V.O O/C ({1:C2}). C'est donc le forfait qui doit s'appliquer.".ToFormat(_Cotisation.SimulationCvoOvinCaprinHT, _Cotisation.MontantCvoForfaitHT), _
				"Le montant C.V.O HT calculé ({0:C2}) est supérieur au montant du forfait C.V.O O/C ({1:C2}). C'est donc la C.V.O calculée qui doit s'appliquer.".ToFormat(_Cotisation.SimulationCvoOvinCaprinHT, _Cotisation.MontantCvoForfaitHT))
		End Sub

#End Region

#End Region

#End Region

#End Region

	End Class
End Namespace
