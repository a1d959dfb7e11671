' Backs the screen that edits a single fee: it shows the fee's state, builds the list of sections,
' enables or locks the controls, and runs the print and cancellation actions. MajAffiche is the
' entry point after a load. It sets warnings and side panels, fills the section list through
' MajRubrique, then calls MajButtons, MajPanels and MajAfficheOnglets, which refreshes every tab
' in turn. Reload and Save reread or persist _Cotisation and redraw the screen. Each print handler
' first settles unsaved edits through CheckSaveState. It then prints or deletes an edition,
' regenerates the invoice and refreshes the bindings before updating the edition buttons.
Imports GallaTor.Domain.Entities
Imports GallaTor.Extensions
Imports GallaTor.Legacy.Communes
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.Editions
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Winforms.KryptonToolkit.Forms
Imports Lordaren.Apps.GestIpg
Imports Lordaren.Authentication.Entities
Imports Lordaren.Core.Entities
Imports Lordaren.Facturation.Editions
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Objets.ModeleCotisation
Imports Lordaren.GestIpg.Entities
Imports Lordaren.InterServices.Objets
Imports System.ComponentModel
Imports Lordaren.LegacyUI.Extensions
Imports Krypton.Toolkit
Imports Microsoft.Extensions.DependencyInjection

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Partial Public NotInheritable Class MajCotisation
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm
    Implements Facturation.Winforms.KryptonToolkit.Forms.CompteTiers.IMajCotisationForm

#Region " Variables membres "

#End Region

#Region " Propri�t�s "

#Region " Dernier onglet s�lectionn� "

#End Region

#End Region

#Region " Ev�nements "

#End Region

#Region " M�thodes "

#Region " M�thodes priv�es "

    ''' <summary>
    ''' Adds or removes one section entry in ListBox_Rubriques. The entry is keyed by its
    ''' ListItemType. If an entry of that type already exists, it is removed when bVisible is False
    ''' and otherwise left as is, and the method returns without touching its data. A new entry is
    ''' created only when none matches and bVisible is True.
    ''' </summary>
    Private Sub ProcessRubrique(ByVal codeModeDecompte As String, ByVal shortText As String, ByVal description As String, ByVal eType As ListItemType, ByVal bVisible As Boolean, ByVal bAvecTarif As Boolean, ByVal bDisableFacturer As Boolean, ByVal pan As PanelType, ByVal estCVO As Boolean)
        Dim info As ItemInfo

        ' Each item's Tag carries the ItemInfo describing its section, so the match is made on
        ' info.Type and not on the displayed text.
        For Each item As KryptonListItem In ListBox_Rubriques.Items
            info = CType(item.Tag, ItemInfo)
            If info.Type = eType Then
                If Not bVisible Then ListBox_Rubriques.Items.Remove(item)
                Return
            End If
        Next

        If bVisible Then
            Using newItem As New KryptonListItem()
                info.CodeModeDecompte = codeModeDecompte
                info.Type = eType
                info.Description = description
                info.AvecTarif = bAvecTarif
                info.DisableFacturer = bDisableFacturer
                info.TypePanel = pan
                info.EstCVO = estCVO
                newItem.ShortText = shortText
                newItem.Tag = info
                ' The enum value of eType is used as the target position, which keeps sections in
                ' enum order. For example, with eType = 3 and two items in the list, 2 < 3, so the
                ' entry is appended. With five items it is inserted at index 3.
                If ListBox_Rubriques.Items.Count < CInt(eType) Then
                    ListBox_Rubriques.Items.Add(newItem)
                    Return
                End If
                ListBox_Rubriques.Items.Insert(CInt(eType), newItem)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Redraws everything that depends on _Cotisation. It does nothing when no fee is loaded.
    ''' </summary>
    Private Sub MajAffiche()
        If _Cotisation Is Nothing Then Exit Sub

        Dim user As User = Services.GetRequiredService(Of GestIpgRuntimeSettings).User

        ' These two Enabled values are overwritten by MajButtons at the end of this method. The
        ' final state of both buttons therefore comes from IsDirty and LectureSeule.
        Btn_Enregistrer.Enabled = _Cotisation.IsAllowedModification And Not _Cotisation.IsReadOnly
        Btn_Annuler.Enabled = _Cotisation.IsAllowedModification And Not _Cotisation.IsReadOnly
        ' The warning banner appears when the user lacks modification rights on a fee that is not
        ' read-only, or when the fee is validated. In the branch below, the rights message takes
        ' priority over the validated message.
        Pan_AvertModifInterdite.Visible = (Not _Cotisation.IsAllowedModification And (Not _Cotisation.IsReadOnly)) Or _Cotisation.CotisationValidee
        If Not _Cotisation.IsAllowedModification And (Not _Cotisation.IsReadOnly) Then
            ' Affichage en mode lecture seule car l'utilisateur ne dispose pas des droits n�cessaires � la mise � jour de cette cotisation.
            Lbl_Avertissement.Text = "ATTENTION : Cette cotisation n'est pas modifiable car vous ne disposez pas de droits de type <{0}>.".ToFormatInvariant(_Cotisation.Organisme.LibelleCourt)
        ElseIf _Cotisation.CotisationValidee Then
            Lbl_Avertissement.Text = "ATTENTION : Cette cotisation est valid�e et n'est par cons�quent plus modifiable."
        End If

        ' Forcing an invoice is offered only for an unvalidated direct-debit fee that has no debit
        ' notice printed yet. Switching to direct debit is offered only for an unvalidated
        ' invoiced fee.
        btnSpecForcerFacture.Visible = Not _Cotisation.CotisationValidee And _Cotisation.EstPrelevement And Not _Cotisation.HasEditionAvisPrelevement
        btnSpecPasserPrelevement.Visible = Not _Cotisation.CotisationValidee And _Cotisation.EstFacture
        btnSpecModeSpecial.Visible = user.IsGallebexCalnovel

        ' The three cases are exclusive, checked in this order: a withdrawn CVO, then a CVO debt
        ' transferred to ATM, then neither. Only the last case can show the split-CVO panel, and
        ' only when CanScinderCvo allows it. The labels are cleared there so no text from a
        ' previous fee remains.
        If _Cotisation.HasCvoRetiree Then
            panTransfertDetteATM.Visible = True
            panScinderCVO.Visible = False
            lblTransfertDetteATM.Text = _Cotisation.LibelleInfoCvoRetiree
            lblTransfertDetteAtmMontant.Text = _Cotisation.LibelleInfoMontantCvoRetiree
        ElseIf _Cotisation.HasDetteCvoTransfereAtm Then
            panTransfertDetteATM.Visible = True
            panScinderCVO.Visible = False
            lblTransfertDetteATM.Text = _Cotisation.LibelleInfoTransfertDetteAtm
            lblTransfertDetteAtmMontant.Text = String.Empty
        Else
            panTransfertDetteATM.Visible = False
            panScinderCVO.Visible = _Cotisation.CanScinderCvo
            lblTransfertDetteATM.Text = String.Empty
            lblTransfertDetteAtmMontant.Text = String.Empty
        End If
        lblInfoMontantSansCVO.Text = _Cotisation.LibelleInfoMontantHorsCvo

        BanniereTitre = "Mise � jour de la cotisation n�{0}".ToFormatInvariant(_Cotisation.IdComplementCotisation)

        ' ##############################################################################################################################################################
        ' A I D E   S A I S I E   D I S C R E T I O N N A I R E S   &   B U Q U E S
        ' ##############################################################################################################################################################
        Select Case (_Cotisation.CodeOrganisme)
            ' CodeAnnee is compared as text. With the "05" threshold, "07" qualifies and "04" does
            ' not. The internet-member box also requires the species code "BO".
            Case "EDE67", "CRAEL"
                chkAdherentInternet.Visible = ((_Cotisation.CodeAnnee >= "05") And (_Cotisation.TypeCotisation.CodeEspece = "BO"))
                cmbCategorie.Visible = (_Cotisation.TypeCotisation.CodeEspece = "BO")
                txtSectCL.Visible = (_Cotisation.TypeCotisation.CodeEspece = "BO")
            Case "GDS67"
                ' For GDS67 only the internet-member box can appear, from year "09" on. The
                ' category and sector fields stay hidden.
                chkAdherentInternet.Visible = ((_Cotisation.CodeAnnee >= "09") And (_Cotisation.TypeCotisation.CodeEspece = "BO"))
                cmbCategorie.Visible = False
                txtSectCL.Visible = False
            Case Else
                chkAdherentInternet.Visible = False
                cmbCategorie.Visible = False
                txtSectCL.Visible = False
        End Select
        ' Enabling is decided apart from visibility: a validated fee leaves these fields visible
        ' but locked.
        cmbCategorie.ListeEnabled = Not _Cotisation.CotisationValidee
        txtSectCL.TextEnabled = Not _Cotisation.CotisationValidee
        chkAdherentInternet.Enabled = Not _Cotisation.CotisationValidee
        ' ##############################################################################################################################################################


        lblStatutPaiement.StateCommon.TextColor = If(_Cotisation.FactureRestePayer = 0, System.Drawing.Color.Green, If(_Cotisation.FactureAnnule, System.Drawing.Color.DarkGray, System.Drawing.Color.Red))

        ' Each article of the fee type makes its section appear through MajRubrique. A fee type
        ' with several articles can therefore show several sections.
        For Each oRow As TypeCotisationArticle In _Cotisation.TypeCotisation.Articles
            MajRubrique(oRow.ModeDecompte, True)
        Next

        ' Selection de la premi�re rubrique
        ListBox_Rubriques.SelectedIndex = 0

        MajButtons()
        MajPanels()
        MajAfficheOnglets()

    End Sub

    ''' <summary>
    ''' Refreshes every tab's content in a fixed order. Tab refresh methods can lead back here, so
    ''' the _MajAfficheOngletsRunning flag turns a nested call into a no-op until the outer pass has
    ''' finished.
    ''' </summary>
    Private Sub MajAfficheOnglets()

        ' Ceci �vite l'entr�e multiple � MajAfficheOnglets par les divers MajAffiche du contenu des onglets
        If _MajAfficheOngletsRunning Then Return

        _MajAfficheOngletsRunning = True
        MajAffiche_Article()
        MajAffiche_AdresseTiers()
        MajAffiche_Annulation()
        MajAffiche_Editions()
        MajAffiche_LivreBovins()
        MajAffiche_StatNotifs()
        MajAffiche_RemiseStockN98()
        MajAffiche_CvoBovins()
        MajAffiche_CvoForfaitBovin()
        MajAffiche_Remise()
        MajAffiche_ForfaitELevageOC()
        MajAffiche_CvoOvins()
        MajAffiche_CvoCaprins()
        MajAffiche_CvoForfaitOC()
        MajAffiche_CvoForfaitOC_2015()
        MajAffiche_SuiviAPCA()
        MajAffiche_ForfaitNotifElect()
        MajAffiche_CotisationCPB()
        MajAffiche_NaissancesCpb()
        MajAffiche_DocCircOC()
        MajAffiche_ForfaitELevageBovin()
        MajAffiche_ForfaitElevageVolaille()
        MajAffiche_CvoVolailles()
        MajAffiche_CaisseCoupDurVolaille()
        MajAffiche_RecensementOC()
        MajAffiche_FacturationBouclesNaisBovin()
        MajAffiche_FacturationBouclesN98()
        MajAffiche_FacturationBouclesN10()
        MajAffiche_FacturationBouclesR2()
        MajAffiche_FacturationBouclesR2Conv()
        MajAffiche_FacturationBouclesR2Elec()
        _MajAfficheOngletsRunning = False
    End Sub

#Region " Gestion des boutons "

    ''' <summary>
    ''' Save and cancel are enabled only when the fee has unsaved changes and the form is not
    ''' read-only. The invoice button needs an existing Facture. With no fee loaded, all three are
    ''' disabled.
    ''' </summary>
    Private Sub MajButtons()
        If _Cotisation Is Nothing Then
            Btn_Enregistrer.Enabled = False
            Btn_Annuler.Enabled = False
            btnVoirFacture.Enabled = False
        Else
            Btn_Enregistrer.Enabled = _Cotisation.IsDirty And Not Me.LectureSeule
            Btn_Annuler.Enabled = _Cotisation.IsDirty And Not Me.LectureSeule
            btnVoirFacture.Enabled = Not _Cotisation.Facture Is Nothing
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Fills the category combo with an empty "-" entry followed by the four category codes. Each
    ''' code's key, text and value are identical.
    ''' </summary>
    Private Sub LoadCombos()
        Dim items As New StringComboItemCollection
        items.Add(String.Empty, "-", String.Empty)
        items.Add("HCP", "HCP", "HCP")
        items.Add("CPL", "CPL", "CPL")
        items.Add("CPV", "CPV", "CPV")
        items.Add("CPLV", "CPLV", "CPLV")
        cmbCategorie.Initialize(items)
    End Sub

    ''' <summary>
    ''' Rereads the fee from storage and redraws the screen. Property change events are suspended
    ''' during the reload so bound controls do not react to intermediate values. The form's
    ''' _ModeSpecial is reapplied to the reloaded object before events resume.
    ''' </summary>
    Private Sub Reload()
        If Not _Cotisation Is Nothing Then
            _Cotisation.RaisePropertyChangeEvents = False
            _Cotisation.Reload()
            _Cotisation.ModeSpecial = _ModeSpecial
            _Cotisation.RaisePropertyChangeEvents = True
        End If

        ' ResetCurrentItem pushes the reloaded values into the bound controls before MajAffiche
        ' recomputes visibility and enabling.
        dBindCotisation.ResetCurrentItem()
        MajAffiche()
    End Sub

    ''' <summary>
    ''' Reloading and notifying listeners happen only when SaveToDatabase returns True. A failed
    ''' save leaves the in-memory edits and the screen unchanged.
    ''' </summary>
    Private Sub Save()
        If Not _Cotisation Is Nothing AndAlso _Cotisation.SaveToDatabase Then
            Reload()
            OnCotisationUpdated(New CotisationUpdatedEventArgs(_Cotisation, ActionRealiseSurObjet.Modification))
        End If
    End Sub


    ''' <summary>
    ''' Asks whether to save only when there is something the user may save. That means the fee is
    ''' dirty, modifiable, not read-only, and the form is not read-only. Otherwise it returns None.
    ''' Callers treat Cancel as abort and Yes as save. Any other answer, including None, makes them
    ''' reload the invoice instead.
    ''' </summary>
    Private Function CheckSaveState() As UserMessageResponse
        If _Cotisation Is Nothing Then
            Return UserMessageResponse.None
        ElseIf _Cotisation.IsDirty AndAlso _Cotisation.IsAllowedModification And (Not _Cotisation.IsReadOnly) And Not Me.LectureSeule Then
            Return UserMessage.MessageQuestion(MessageQuestionType.Warning, "Valider les modifications ?", "Cette cotisation a �t� modififi�e. Voulez-vous enregistrer ces modifications avant de poursuivre ?")
        Else
            Return UserMessageResponse.None
        End If
    End Function

#End Region

#Region " Onglet Article "

    ''' <summary>
    ''' Without a current article, the amount labels show "! ERROR !" and the discount and optional
    ''' notices are hidden. Otherwise the HT, VAT and TTC totals are formatted with two decimals.
    ''' The discount line is shown only for a non-zero rate, for example 0.1 displays as 10.00 %.
    ''' </summary>
    Private Sub MajAffiche_Article()
        If (_Article Is Nothing) Then
            lblNombrePrix.Text = "! ERROR !"
            lblTotalHT.Text = "! ERROR !"
            lblTotalTva.Text = "! ERROR !"
            lblTotalTtc.Text = "! ERROR !"
            lblTauxTva.Text = "(0,00 %)"
            lblArticleFacultatif.Visible = False
            lblRemise.Visible = False
        Else
            lblNombrePrix.Text = _Article.LibelleNombreElementPrix
            lblTotalHT.Text = _Article.ReelHT.ToCurrencyString(2)
            lblTotalTva.Text = _Article.ReelTva.ToCurrencyString(2)
            lblTotalTtc.Text = _Article.ReelTtc.ToCurrencyString(2)
            lblTauxTva.Text = _Article.LibelleTauxTvaParenthese
            lblArticleFacultatif.Visible = _Article.Facultatif
            lblRemise.Text = "Une remise de {0:P2} est appliqu�e sur cette prestation.".ToFormatInvariant(_Article.TauxRemise)
            lblRemise.Visible = _Article.TauxRemise <> 0
        End If

        ' The tooltip repeats the label text so a truncated price description can still be read in
        ' full.
        Me.txtArticleToolTip.SetToolTip(Me.lblNombrePrix, Me.lblNombrePrix.Text)

        dBindArticle.ResetBindings(False)
    End Sub

#End Region

#Region " Onglet Adresse et Tiers "

    ''' <summary>
    ''' Address fields and reload buttons are editable when the fee is not validated, or in special
    ''' mode even if it is. For example, a validated fee in special mode stays editable. The holder
    ''' selector appears only when the fee's third party is a breeder.
    ''' </summary>
    Private Sub MajAffiche_AdresseTiers()
        If (_Cotisation Is Nothing) Then Return

        Dim canEdit As Boolean = ((Not _Cotisation.CotisationValidee) Or _ModeSpecial)

        With ctlDetenteur
            .Visible = (_Cotisation.NumeroTiers.TypeTiers = TypeTiersEnum.Eleveur)
            .ListeEnabled = canEdit
        End With

        With txtDestinataire1
            .TextEnabled = canEdit
        End With

        With txtDestinataire2
            .TextEnabled = canEdit
        End With

        With txtComplementAdresse
            .TextEnabled = canEdit
        End With

        With txtAdressePrincipale
            .TextEnabled = canEdit
        End With

        With txtDistributionSpeciale
            .TextEnabled = canEdit
        End With

        With txtCodePostal
            .TextEnabled = canEdit
        End With

        With txtCommune
            .TextEnabled = canEdit
        End With

        With txtPays
            .TextEnabled = canEdit
        End With

        Me.Btn_RechargerAdresseDet.Enabled = canEdit
        Me.Btn_RechargerAdresseCour.Enabled = canEdit

    End Sub

    ''' <summary>
    ''' Copies the third party's billing address into the eight invoice address fields of the fee.
    ''' An error message is shown when that address could not be loaded. ResetCurrentItem then shows
    ''' the copied values in the bound text boxes.
    ''' </summary>
    Private Sub Btn_RechargerAdresseDet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_RechargerAdresseDet.Click
        If _Cotisation Is Nothing OrElse _Cotisation.Tiers Is Nothing Then Return
        If _Cotisation.Tiers.AdresseFacturation Is Nothing Then
            UserMessage.MessageCritical("TIERS NON TROUVE", "L'adresse de facturation du tiers '{0}' de type '{1}' n'a pas p� �tre charg�e.".ToFormatInvariant(_Cotisation.Tiers.FormattedNumeroTiers, _Cotisation.Tiers.NumeroTiers.TypeTiers))
            Return
        End If

        Dim adr As IAdresse = _Cotisation.Tiers.AdresseFacturation

        With _Cotisation
            .FactureDestinataire1 = adr.Destinataire1
            .FactureDestinataire2 = adr.Destinataire2
            .FactureComplementAdresse = adr.ComplementAdresse
            .FactureAdresseVoie = adr.AdresseVoie
            .FactureDistributionSpeciale = adr.DistributionSpeciale
            .FactureCodePostal = adr.CodePostal
            .FactureCommune = adr.Commune
            .FacturePays = adr.Pays
        End With

        dBindCotisation.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Same as the billing-address reload, but the source is the third party's mailing address.
    ''' </summary>
    Private Sub Btn_RechargerAdresseCour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_RechargerAdresseCour.Click
        If _Cotisation Is Nothing OrElse _Cotisation.Tiers Is Nothing Then Return
        If _Cotisation.Tiers.AdresseCourrier Is Nothing Then
            UserMessage.MessageCritical("TIERS NON TROUVE", "L'adresse de courrier du tiers '{0}' de type '{1}' n'a pas p� �tre charg�e.".ToFormatInvariant(_Cotisation.Tiers.FormattedNumeroTiers, _Cotisation.Tiers.NumeroTiers.TypeTiers))
            Return
        End If

        Dim adr As IAdresse = _Cotisation.Tiers.AdresseCourrier

        With _Cotisation
            .FactureDestinataire1 = adr.Destinataire1
            .FactureDestinataire2 = adr.Destinataire2
            .FactureComplementAdresse = adr.ComplementAdresse
            .FactureAdresseVoie = adr.AdresseVoie
            .FactureDistributionSpeciale = adr.DistributionSpeciale
            .FactureCodePostal = adr.CodePostal
            .FactureCommune = adr.Commune
            .FacturePays = adr.Pays
        End With

        dBindCotisation.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Stores the selected holder's number on the fee, or Nothing when the selection is cleared.
    ''' EndEdit then commits the change through the binding.
    ''' </summary>
    Private Sub ctlDetenteur_DetenteurChanged(sender As Object, e As EventArgs) Handles ctlDetenteur.DetenteurChanged
        If _Cotisation Is Nothing Then Return

        _Cotisation.NumeroTiers = If(ctlDetenteur.SelectedTiers Is Nothing, Nothing, ctlDetenteur.SelectedTiers.NumeroTiers)
        dBindCotisation.EndEdit()
    End Sub

#Region "Onglet ""Statistiques et notifications"""

#End Region


#End Region

#Region " Onglet Annulation "

    ''' <summary>
    ''' Cancellation is allowed when there is no invoice, or when the invoice has no payments other
    ''' than reductions, or when it has a payment incident. For example, a paid invoice without an
    ''' incident blocks cancellation. With an incident it is allowed. When the CVO debt was
    ''' transferred to ATM, the transfer slip must also have no sendings.
    ''' </summary>
    Private Sub MajAffiche_Annulation()
        If _Cotisation Is Nothing Then Return

        ' D�sactiv� pour les cotisation ayant re�u un r�glement sauf si avec incident de paiement
        Dim allowCancel As Boolean
        If _Cotisation.HasDetteCvoTransfereAtm Then
            allowCancel = (_Cotisation.Facture Is Nothing OrElse (Not _Cotisation.Facture.HasPaiementsWithoutDiminutions() Or _Cotisation.Facture.HasIncidentPaiement)) And Not _Cotisation.BordereauTransDetteAtm.HasEnvois
        Else
            allowCancel = _Cotisation.Facture Is Nothing OrElse (Not _Cotisation.Facture.HasPaiementsWithoutDiminutions() Or _Cotisation.Facture.HasIncidentPaiement)
        End If
        Me.Ck_Annule.Enabled = allowCancel

        ' Permet de voir l'ensemble des infos d'annulation au d�but
        txtDtAnnulation.Visible = _Cotisation.FactureAnnule
        txtUserAnnulation.Visible = _Cotisation.FactureAnnule
        txtMotifAnnulation.Visible = _Cotisation.FactureAnnule
        ' The cancellation reason can be edited exactly when the cancel box can be changed.
        txtMotifAnnulation.TextEnabled = Ck_Annule.Enabled

        picboxAnnulation.BackColor = panAnnulation.BackColor
    End Sub

    Private Sub Ck_Annule_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ck_Annule.CheckedChanged
        ' The difference is taken before assigning, so setting the box to the value it already
        ' holds leaves the date and user untouched.
        Dim change As Boolean = _Cotisation.FactureAnnule <> Ck_Annule.Checked
        _Cotisation.FactureAnnule = Ck_Annule.Checked
        ' A change of the box records when and by whom the fee was cancelled (cleared when the cancellation is removed).
        If change Then
            _Cotisation.DateAnnulation = If(Ck_Annule.Checked, Date.Today, Date.MinValue)
            _Cotisation.UtilisateurAnnulation = If(Ck_Annule.Checked, Services.GetRequiredService(Of GestIpgRuntimeSettings).User.Nom, Nothing)
        End If
        MajAffiche_Annulation()
        ' Checking the box moves the cursor to the reason field so it can be typed right away.
        If Ck_Annule.Checked Then txtMotifAnnulation.Focus()
    End Sub

#End Region

#Region " Onglet Editions "

    ''' <summary>
    ''' Only refreshes the edition buttons, and only when the fee has an invoice.
    ''' </summary>
    Private Sub MajAffiche_Editions()
        If _Cotisation Is Nothing Then Return
        If _Cotisation.Facture Is Nothing Then Return

        MajBoutons_Editions()

    End Sub

    Private Sub btnSupprimerEdition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupprimerEdition.Click

        If _Cotisation Is Nothing Then Return
        If _Cotisation.Facture Is Nothing Then Return

        ' Unsaved edits are resolved first: Cancel aborts, Yes saves and reloads, and any other
        ' answer reloads the invoice. The edition list then reflects stored data.
        Dim resDlg As UserMessageResponse = CheckSaveState()
        If resDlg = UserMessageResponse.Cancel Then
            Return
        ElseIf resDlg = UserMessageResponse.Yes Then
            Save()
        Else
            _Cotisation.Facture.Reload()
        End If

        Dim Facture As Facture = _Cotisation.Facture
        Dim editHisto As EditHistoViewFact = dBindEditions.Current
        If editHisto Is Nothing Then Exit Sub

        ' After the history entry is deleted and persisted, the invoice's related editions are
        ' invalidated and the invoice is regenerated. Both binding sources are reset so the grid
        ' and the fee show the new state.
        If UserMessage.MessageQuestion(MessageQuestionType.Warning, "Demande de confirmation", "Etes-vous s�r de vouloir supprimer cette �dition de l'historique ?") = UserMessageResponse.Yes Then
            editHisto.Delete()
            editHisto.SaveToDatabase()
            Facture.InvalidateRelatedEditions()
            _Cotisation.RegenererFacture()
            Me.dBindCotisation.ResetBindings(False)
            Me.dBindEditions.ResetBindings(False)
        End If

        ' Runs whether or not the deletion was confirmed, so the buttons match the current grid
        ' row.
        MajBoutons_Editions()

    End Sub

    Private Sub btnReeditionEdition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReeditionEdition.Click

        If _Cotisation Is Nothing Then Return
        If _Cotisation.Facture Is Nothing Then Return

        Dim resDlg As UserMessageResponse = CheckSaveState()
        If resDlg = UserMessageResponse.Cancel Then
            Return
        ElseIf resDlg = UserMessageResponse.Yes Then
            Save()
        Else
            _Cotisation.Facture.Reload()
        End If

        Dim editHisto As EditHistoViewFact = dBindEditions.Current
        If editHisto Is Nothing Then Return

        ' The mail-merge object is created from the edition model's class for the edition's year.
        ' Base-form events are connected only while the reprint runs. The field is cleared
        ' afterwards so no mail-merge object stays attached to the form.
        _Publipostage = editHisto.Modele.ClassType.CreateInstance(editHisto.Annee)
        If _Publipostage Is Nothing Then
            UserMessage.MessageCritical("Erreur de chargement d'un publipostage", "Le publipostage que vous voulez r��diter n'a pu �tre charg�.")
        Else
            ConnectBaseFormEvents(_Publipostage)
            _Publipostage.Reedition(editHisto)
            DisconnectBaseFormEvents(_Publipostage)
        End If
        _Publipostage = Nothing
    End Sub

    Private Sub btnEditionRelance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditionRelance.Click

        If _Cotisation Is Nothing Then Return
        If _Cotisation.Facture Is Nothing Then Return

        Dim resDlg As UserMessageResponse = CheckSaveState()
        If resDlg = UserMessageResponse.Cancel Then
            Return
        ElseIf resDlg = UserMessageResponse.Yes Then
            Save()
        Else
            _Cotisation.Facture.Reload()
        End If

        Dim Facture As Facture = _Cotisation.Facture

        Dim editHisto As EditHistoViewFact = dBindEditions.Current
        ' A reminder is possible only for an edition whose model allows reminders. Otherwise the
        ' handler stops after the save check.
        If editHisto Is Nothing OrElse Not editHisto.Modele.CanEditRelance Then Exit Sub

        _Publipostage = editHisto.Modele.ClassType.CreateInstance(editHisto.Annee)
        If _Publipostage Is Nothing Then
            UserMessage.MessageCritical("Erreur de chargement d'un publipostage", "Le publipostage que vous voulez relancer n'a pu �tre charg�.")
        Else
            ConnectBaseFormEvents(_Publipostage)
            ' The history entry is added as a reminder element before printing. Invalidation,
            ' regeneration and binding resets below run even when the mail-merge object could not
            ' be created.
            CType(_Publipostage, IEditionRelance).AjouterElementRelance(editHisto.EditHisto)
            _Publipostage.PrintRelance()
            DisconnectBaseFormEvents(_Publipostage)
        End If
        _Publipostage = Nothing
        Facture.InvalidateRelatedEditions()
        _Cotisation.RegenererFacture()
        Me.dBindCotisation.ResetBindings(False)
        Me.dBindEditions.ResetBindings(False)

        MajBoutons_Editions()
    End Sub

    Private Sub btnPrintLettreAnomalieCheque_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintLettreAnomalieCheque.Click
        If _Cotisation Is Nothing Then Return
        If _Cotisation.Facture Is Nothing Then Return

        Dim resDlg As UserMessageResponse = CheckSaveState()
        If resDlg = UserMessageResponse.Cancel Then
            Return
        ElseIf resDlg = UserMessageResponse.Yes Then
            Save()
        Else
            _Cotisation.Facture.Reload()
        End If


        Dim oFacture As Facture = _Cotisation.Facture

        ' When a letter already exists, only a Yes answer prints a new one.
        If oFacture.EditionLettreAnomalie IsNot Nothing AndAlso UserMessage.MessageQuestion(MessageQuestionType.Warning, "ATTENTION", "Une lettre d'anomalie ch�que a d�j� �t� �dit�e le {0}. Etes-vous s�r de vouloir �diter une nouvelle lettre d'anomalie ch�que ?", _Cotisation.Facture.EditionLettreAnomalie.DernierSuivi.DateHeureEdition.ToShortDateString()) <> UserMessageResponse.Yes Then Exit Sub

        ' The letter is printed through the fee's coupon model. It stops without a message when
        ' that model or its loaded mail merge is missing.
        Dim oPubli As PublipostageBonCotisation = CType(_Cotisation.ModeleBonCotisation, PublipostageBonCotisation)

        If oPubli Is Nothing Then Exit Sub

        ' Loading prepares the mail merge for the invoice without printing. Printing happens only
        ' after the invoice is added as an element.
        oPubli.LoadPublipostageRenvoiCheque(oFacture)        ' Charge (sans editer)

        If oPubli.Publipostage Is Nothing Then Return

        ConnectBaseFormEvents(oPubli.Publipostage)

        oPubli.AjouterElement(oFacture)
        oPubli.Print()

        DisconnectBaseFormEvents(oPubli.Publipostage)

        ' The coupon model's mail merge is reset after printing. The invoice's editions are
        ' invalidated and the invoice is regenerated so the new letter appears in the edition
        ' history.
        oPubli.ResetPublipostage()
        oFacture.InvalidateRelatedEditions()

        _Cotisation.RegenererFacture()
        Me.dBindCotisation.ResetBindings(False)
        Me.dBindEditions.ResetBindings(False)

        MajBoutons_Editions()
    End Sub

    Private Sub btnImprDetailTitre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprDetailTitre.Click
        If _Cotisation Is Nothing Then Return
        If _Cotisation.Facture Is Nothing Then Return

        Dim resDlg As UserMessageResponse = CheckSaveState()
        If resDlg = UserMessageResponse.Cancel Then
            Return
        ElseIf resDlg = UserMessageResponse.Yes Then
            Save()
        Else
            _Cotisation.Facture.Reload()
        End If

        Dim oFacture As Facture = _Cotisation.Facture

        ' A title detail copy is printed at most once: if the invoice already has one, the handler
        ' stops without a message.
        If oFacture.EditionCopieTitre IsNot Nothing Then Exit Sub

        Dim oPubli As PublipostageBonCotisation = CType(_Cotisation.ModeleBonCotisation, PublipostageBonCotisation)

        If oPubli Is Nothing Then Exit Sub

        oPubli.LoadPublipostageDetailTitre(oFacture)        ' Charge (sans editer)

        If oPubli.Publipostage Is Nothing Then Return

        ConnectBaseFormEvents(oPubli.Publipostage)

        oPubli.AjouterElement(oFacture)
        oPubli.Print()

        DisconnectBaseFormEvents(oPubli.Publipostage)

        oPubli.ResetPublipostage()
        oFacture.InvalidateRelatedEditions()

        _Cotisation.RegenererFacture()
        Me.dBindCotisation.ResetBindings(False)
        Me.dBindEditions.ResetBindings(False)

        MajBoutons_Editions()
    End Sub

    ''' <summary>
    ''' Keeps the grid title's count in step with the number of editions in the binding source.
    ''' </summary>
    Private Sub dBindEditions_ListChanged(ByVal sender As System.Object, ByVal e As ListChangedEventArgs) Handles dBindEditions.ListChanged
        lblTitGridEditions.Text = "Liste des �ditions rattach�es � cette cotisation (Nb: {0})".ToFormatInvariant(dBindEditions.Count)
    End Sub

    ''' <summary>
    ''' Moving to another edition row re-evaluates which edition buttons apply to it.
    ''' </summary>
    Private Sub dBindEditions_CurrentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dBindEditions.CurrentChanged
        MajBoutons_Editions()
    End Sub

#End Region


#End Region

#Region " Sous-types "

#End Region

End Class
End Namespace
