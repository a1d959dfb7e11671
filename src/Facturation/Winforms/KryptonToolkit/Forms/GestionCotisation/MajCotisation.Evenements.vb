' Runs the fee update window. At load it moves the section panels into the main group and tags
' each one with its section type. It then selects the first section, so that MajPanels shows only
' the panel whose tag matches the selected list item. The button and command handlers follow one
' pattern: ask CheckSaveState, then save or reload before closing the window, opening the invoice
' or switching the billing mode. Events from the fee object refresh the buttons and the article
' display, and OnCotisationUpdated tells listeners when the fee was edited or, after a CVO
' transfer, removed.
Imports GallaTor.Objets.Core
Imports GallaTor.UI.Core
Imports GallaTor.Winforms.Core
Imports GallaTor.Winforms.Extensions
Imports GallaTor.Winforms.KryptonToolkit
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports GallaTor.Winforms.KryptonToolkit.Forms
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.CompteTiers
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Facture
Imports Krypton.Toolkit

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Partial Public NotInheritable Class MajCotisation
    Inherits BaseForm
    Implements IMajCotisationForm

#Region " Champs "

#End Region

#Region " Controles "

#End Region

#Region " Gestion du Forms "

#Region " Events du form "

    ''' <summary>
    ''' Panel setup is skipped when the form is hosted in the designer, but the lock release at the
    ''' end of this handler runs in both cases.
    ''' </summary>
    Private Sub For_Load(_sender As Object, _e As EventArgs) Handles MyBase.Load

        If Not Me.IsDesignerHosted Then

            ' On cache les onglets par d�faut
            Me.tabPanels.Visible = False

            ' Affectation des panels selon leurs rubriques
            Dim _controls As Control.ControlCollection = Me.HeadGrp_Main.Panel.Controls

            ' The address, cancellation and editions panels fill the group and start visible.
            ' MajPanels then decides which panels stay visible by comparing each Tag with the
            ' selected section.
            _controls.Add(Me.panAdresse)
            ' The Tag holds the PanelType value that MajPanels compares, as an integer, with the
            ' TypePanel of the selected section, so two panels sharing a value would both be
            ' shown.
            Me.panAdresse.Tag = PanelType.AdresseTiers
            Me.panAdresse.Dock = DockStyle.Fill
            Me.panAdresse.Visible = True

            _controls.Add(Me.panAnnulation)
            Me.panAnnulation.Tag = PanelType.Annulation
            Me.panAnnulation.Dock = DockStyle.Fill
            Me.panAnnulation.Visible = True

            _controls.Add(Me.panEditions)
            Me.panEditions.Tag = PanelType.Editions
            Me.panEditions.Dock = DockStyle.Fill
            Me.panEditions.Visible = True

            ' From here on every section panel docks at the bottom and stays hidden until its
            ' section is selected.
            _controls.Add(Me.panLivreBovins)
            Me.panLivreBovins.Tag = PanelType.LivreBovins
            Me.panLivreBovins.Dock = DockStyle.Bottom
            Me.panLivreBovins.Visible = False

            _controls.Add(Me.panStatNotif)
            Me.panStatNotif.Tag = PanelType.StatNotifs
            Me.panStatNotif.Dock = DockStyle.Bottom
            Me.panStatNotif.Visible = False

            _controls.Add(Me.panRemise)
            Me.panRemise.Tag = PanelType.Remise
            Me.panRemise.Dock = DockStyle.Bottom
            Me.panRemise.Visible = False

            _controls.Add(Me.panRemboursementN98)
            Me.panRemboursementN98.Tag = PanelType.RemboursementStockN98
            Me.panRemboursementN98.Dock = DockStyle.Bottom
            Me.panRemboursementN98.Visible = False

            _controls.Add(Me.panCvoBovins)
            Me.panCvoBovins.Tag = PanelType.CvoBovins
            Me.panCvoBovins.Dock = DockStyle.Bottom
            Me.panCvoBovins.Visible = False

            _controls.Add(Me.panCvoForfaitBovin)
            Me.panCvoForfaitBovin.Tag = PanelType.CvoForfaitBovins
            Me.panCvoForfaitBovin.Dock = DockStyle.Bottom
            Me.panCvoForfaitBovin.Visible = False

            _controls.Add(Me.panForfaitElevageOC)
            Me.panForfaitElevageOC.Tag = PanelType.ForfaitElevageOC
            Me.panForfaitElevageOC.Dock = DockStyle.Bottom
            Me.panForfaitElevageOC.Visible = False

            _controls.Add(Me.panCvoOvins)
            Me.panCvoOvins.Tag = PanelType.CvoOvins
            Me.panCvoOvins.Dock = DockStyle.Bottom
            Me.panCvoOvins.Visible = False

            _controls.Add(Me.panCvoCaprins)
            Me.panCvoCaprins.Tag = PanelType.CvoCaprins
            Me.panCvoCaprins.Dock = DockStyle.Bottom
            Me.panCvoCaprins.Visible = False

            _controls.Add(Me.panCvoForfaitOC)
            Me.panCvoForfaitOC.Tag = PanelType.CvoForfaitOC
            Me.panCvoForfaitOC.Dock = DockStyle.Bottom
            Me.panCvoForfaitOC.Visible = False

            _controls.Add(Me.panCvoForfaitOC_2015)
            Me.panCvoForfaitOC_2015.Tag = PanelType.CvoForfaitOC_2015
            Me.panCvoForfaitOC_2015.Dock = DockStyle.Bottom
            Me.panCvoForfaitOC_2015.Visible = False

            _controls.Add(Me.panNbBovinsSuiviAPCA)
            Me.panNbBovinsSuiviAPCA.Tag = PanelType.SuiviAPCA
            Me.panNbBovinsSuiviAPCA.Dock = DockStyle.Bottom
            Me.panNbBovinsSuiviAPCA.Visible = False

            _controls.Add(Me.panForfNotElec)
            Me.panForfNotElec.Tag = PanelType.ForfaitNotifElectronique
            Me.panForfNotElec.Dock = DockStyle.Bottom
            Me.panForfNotElec.Visible = False

            _controls.Add(Me.panCotisCPB)
            Me.panCotisCPB.Tag = PanelType.CotisationCPB
            Me.panCotisCPB.Dock = DockStyle.Bottom
            Me.panCotisCPB.Visible = False

            _controls.Add(Me.panFacturationVeauxCPB)
            Me.panFacturationVeauxCPB.Tag = PanelType.NaissancesCPB
            Me.panFacturationVeauxCPB.Dock = DockStyle.Bottom
            Me.panFacturationVeauxCPB.Visible = False

            _controls.Add(Me.panDocCircOC)
            Me.panDocCircOC.Tag = PanelType.DocCirOC
            Me.panDocCircOC.Dock = DockStyle.Bottom
            Me.panDocCircOC.Visible = False

            _controls.Add(Me.panForfaitElevageBovin)
            Me.panForfaitElevageBovin.Tag = PanelType.ForfaitElevageBovins
            Me.panForfaitElevageBovin.Dock = DockStyle.Bottom
            Me.panForfaitElevageBovin.Visible = False

            _controls.Add(Me.panForfaitElevageVolaille)
            Me.panForfaitElevageVolaille.Tag = PanelType.ForfaitElevageVolailles
            Me.panForfaitElevageVolaille.Dock = DockStyle.Bottom
            Me.panForfaitElevageVolaille.Visible = False

            _controls.Add(Me.panCvoVolaille)
            Me.panCvoVolaille.Tag = PanelType.CvoVolailles
            Me.panCvoVolaille.Dock = DockStyle.Bottom
            Me.panCvoVolaille.Visible = False

            _controls.Add(Me.panRecensementOC)
            Me.panRecensementOC.Tag = PanelType.RecensementOC
            Me.panRecensementOC.Dock = DockStyle.Bottom
            Me.panRecensementOC.Visible = False

            _controls.Add(Me.panCaisseCoupDurVolailles)
            Me.panCaisseCoupDurVolailles.Tag = PanelType.CaisseCoupDurVolailles
            Me.panCaisseCoupDurVolailles.Dock = DockStyle.Bottom
            Me.panCaisseCoupDurVolailles.Visible = False

            _controls.Add(Me.panFacturationBouclesNaisBovin)
            Me.panFacturationBouclesNaisBovin.Tag = PanelType.FactBouclesNaisBovin
            Me.panFacturationBouclesNaisBovin.Dock = DockStyle.Bottom
            Me.panFacturationBouclesNaisBovin.Visible = False

            _controls.Add(Me.panFacturationBouclesN98)
            Me.panFacturationBouclesN98.Tag = PanelType.FactBouclesN98
            Me.panFacturationBouclesN98.Dock = DockStyle.Bottom
            Me.panFacturationBouclesN98.Visible = False

            _controls.Add(Me.panFacturationBouclesN10)
            Me.panFacturationBouclesN10.Tag = PanelType.FactBouclesN10
            Me.panFacturationBouclesN10.Dock = DockStyle.Bottom
            Me.panFacturationBouclesN10.Visible = False

            _controls.Add(Me.panFacturationBouclesR2)
            Me.panFacturationBouclesR2.Tag = PanelType.FactBouclesR2
            Me.panFacturationBouclesR2.Dock = DockStyle.Bottom
            Me.panFacturationBouclesR2.Visible = False

            _controls.Add(Me.panFacturationBouclesR2Conv)
            Me.panFacturationBouclesR2Conv.Tag = PanelType.FactBouclesR2Conv
            Me.panFacturationBouclesR2Conv.Dock = DockStyle.Bottom
            Me.panFacturationBouclesR2Conv.Visible = False

            ' Any new section panel needs the same four steps (add to the group, Tag, Dock,
            ' Visible) so that MajPanels can match and show it.
            _controls.Add(Me.panFacturationBouclesR2Elec)
            Me.panFacturationBouclesR2Elec.Tag = PanelType.FactBouclesR2Elec
            Me.panFacturationBouclesR2Elec.Dock = DockStyle.Bottom
            Me.panFacturationBouclesR2Elec.Visible = False

            ' Initialisation de la taille du form
            Me.Size = New Size(789, 535)

            ' Initialisation des valeurs par d�faut, s�lection de la premi�re rubrique (mode facture)
            If Me.ListBox_Rubriques.Items.Count > 0 Then
                ' Setting SelectedIndex only raises SelectedIndexChanged when the index actually
                ' changes. The explicit MajPanels call after it lays out the panels even when the
                ' index was already 0.
                Me.ListBox_Rubriques.SelectedIndex = 0
                Me.MajPanels()
            End If

        End If

        ' Liberation du lock sur la cotisation
        CType(Me._Cotisation, UpdatableDataEntity).UnlockDataStateValue(Me._CotisationDataStateLockKey)
        ' The key is reset once it has been used, so the field no longer refers to the lock it
        ' released.
        Me._CotisationDataStateLockKey = Guid.Empty

    End Sub

    ''' <summary>
    ''' The window closes only after pending edits have been either saved or discarded by the answer
    ''' to CheckSaveState.
    ''' </summary>
    Private Sub btnFermer_Click(_sender As Object, _e As EventArgs) Handles btnFermer.Click

        ' Gestion des modifications
        Dim _reponse As UserMessageResponse = Me.CheckSaveState()
        ' Cancel keeps the window open with its edits pending.
        If _reponse = UserMessageResponse.Cancel Then
            Return
        ElseIf _reponse = UserMessageResponse.Yes Then
            ' A Yes answer commits the edits before Close runs.
            Me.Save()
        Else
            ' Any other answer reloads and so discards pending edits before the window closes.
            Me.Reload()
        End If

        ' Fermeture du form
        Me.Close()

    End Sub

    ''' <summary>
    ''' Opens the fee's invoice in a modal MajFacture window with the same read-only setting, after
    ''' settling pending fee edits.
    ''' </summary>
    Private Sub btnVoirFacture_Click(_sender As Object, _e As EventArgs) Handles btnVoirFacture.Click

        ' There is nothing to open without a fee and its invoice.
        If (Me._Cotisation Is Nothing) OrElse (Me._Cotisation.Facture Is Nothing) Then
            Return
        End If

        ' Gestion des modifications
        Dim _reponse As UserMessageResponse = Me.CheckSaveState()
        If _reponse = UserMessageResponse.Cancel Then
            Return
        ElseIf _reponse = UserMessageResponse.Yes Then
            Me.Save()
        Else
            ' On any answer other than Yes or Cancel, only the invoice is reloaded, so the child
            ' window starts from its stored state. The fee's own edits are dropped by the Reload
            ' after the dialog.
            Me._Cotisation.Facture.Reload()
        End If

        ' Using disposes the child window once ShowDialog returns.
        Using _form As New MajFacture(Me.Services)
            _form.Init(Me._Cotisation.Facture)
            _form.LectureSeule = Me.LectureSeule
            ' ShowDialog blocks until the invoice window closes, and the Reload that follows picks
            ' up whatever it changed.
            _form.ShowDialog(InitialFormPosition.CenterParent, Me)
        End Using

        ' Gestion des modifications
        Me.Reload()

    End Sub

    ''' <summary>
    ''' Discards edits by reloading the fee, then raises an Edited notification for listeners.
    ''' </summary>
    Private Sub Btn_Annuler_Click(_sender As Object, _e As EventArgs) Handles Btn_Annuler.Click

        Me.CursorSetHourglass()

        ' Rechargement de la donn�e
        Me.Reload()

        ' Les lignes suivantes sont s�rement inutiles (share m�moire de la donn�e)
        Me.OnCotisationUpdated(New CotisationUpdatedEventArgs(Me._Cotisation, ActionRealiseSurObjet.Edited))

        Me.CursorSetDefaut()

    End Sub

    ''' <summary>
    ''' Saves under a wait cursor; unlike closing, no save-state question is asked here.
    ''' </summary>
    Private Sub Btn_Enregistrer_Click(_sender As Object, _e As EventArgs) Handles Btn_Enregistrer.Click

        Me.CursorSetHourglass()
        Me.Save()
        Me.CursorSetDefaut()

    End Sub

    ''' <summary>
    ''' Runs the irreversible CVO transfer. The user confirms first, then CanScinderCvo gates the
    ''' call and MotifRefusScinderCvo gives the reason for a refusal. The window closes after the
    ''' refusal, failure or success message alike.
    ''' </summary>
    Private Sub btnTransfertATM_Click(_sender As Object, _e As EventArgs) Handles btnTransfertATM.Click

        ' Any answer other than Yes leaves before any check or change is made.
        If UserMessage.MessageQuestion(MessageQuestionType.YesNo,
                                            "Op�ration non r�versible !",
                                            "Le transfert que vous allez effectuer est irr�versible. Etes-vous s�r de vouloir continuer ?") _
                                            <> UserMessageResponse.Yes Then Return

        If Not Me._Cotisation.CanScinderCvo Then

            UserMessage.MessageCritical(
                "Op�ration non effectu�e",
                "Le statut de cette cotisation ne permet pas le transfert de la C.V.O.\n\nMotif :\n\n{0}",
                Me._Cotisation.MotifRefusScinderCvo
            )

        Else

            ' Transfert de la cotisation vers le N1 de l'�n�vole
            If Me._Cotisation.ScinderCvo() Then
                UserMessage.MessageInformation("Transfert effectu�", "Le transfert de la C.V.O s'est d�roul� correctement.")
                ' Only a transfer done takes the fee out of the lists.
                Me.OnCotisationUpdated(New CotisationUpdatedEventArgs(Me._Cotisation, ActionRealiseSurObjet.Deleted))
            Else
                ' A failed transfer raises no notification, so listeners keep the fee in their
                ' lists.
                UserMessage.MessageCritical("Op�ration non effectu�e", "Le transfert de la C.V.O n'a pas �t� effectu� correctement.")
            End If

        End If

        ' Fermeture du form
        Me.Close()

    End Sub

    ''' <summary>
    ''' Forces invoice mode by setting TypeFacture to "F". Totals are recalculated before saving so
    ''' the stored amounts match the new mode, then the reload shows the stored state.
    ''' </summary>
    Private Sub cmdModeFacture_Execute(_sender As Object, _e As EventArgs) Handles cmdModeFacture.Execute

        If Me._Cotisation Is Nothing Then
            Return
        End If

        ' The mode is set before RecalculTotaux, because the recalculation reads the fee as it
        ' stands.
        Me._Cotisation.TypeFacture = "F"
        Me._Cotisation.RecalculTotaux()
        Me.Save()
        Me.Reload()

    End Sub

    ''' <summary>
    ''' DeterminerPrelevementAuto(False) decides the mode from the fee's own data. The totals are
    ''' then recalculated, saved and reloaded, in the same order as for invoice mode.
    ''' </summary>
    Private Sub cmdModePrelevement_Execute(_sender As Object, _e As EventArgs) Handles cmdModePrelevement.Execute

        If Me._Cotisation Is Nothing Then
            Return
        End If

        Me._Cotisation.DeterminerPrelevementAuto(False)
        Me._Cotisation.RecalculTotaux()
        Me.Save()
        Me.Reload()

        ' If the fee is still invoiced after the reload, the switch did not happen, and the
        ' warning cites DateValeur as the date at which an active authorization was looked for.
        If Me._Cotisation.EstFacture Then
            UserMessage.MessageWarning("Pas d'autorisation de pr�l�vement active !", "Le changement en mode <pr�l�vement> de cette cotisation n'a pas pu se faire car aucune autorisation de pr�l�vement active au {0} n'a �t� trouv�e pour ce type de prestation.", Me._Cotisation.DateValeur.ToShortDateString())
        End If

    End Sub

    ''' <summary>
    ''' Toggles special mode on both the form field and the fee, then redraws the form; a second
    ''' click turns it back off.
    ''' </summary>
    Private Sub cmdModeSpecial_Execute(_sender As Object, _e As EventArgs) Handles cmdModeSpecial.Execute

        ' The form's flag is flipped first and then copied to the fee, so both hold the same value
        ' after each click.
        Me._ModeSpecial = Not Me._ModeSpecial
        Me._Cotisation.ModeSpecial = Me._ModeSpecial
        Me.MajAffiche()

    End Sub

#End Region

#Region " Events du control Cotisation "

    ''' <summary>
    ''' Every selection change redraws the section panels and the article binding.
    ''' </summary>
    Private Sub ListBox_Rubriques_SelectedIndexChanged(_sender As Object, _e As EventArgs) Handles ListBox_Rubriques.SelectedIndexChanged

        Me.MajPanels()

    End Sub

    ''' <summary>
    ''' Attached to the fee's DataStateChanged event: the button states are recomputed each time the
    ''' fee's data state changes.
    ''' </summary>
    Private Sub _Cotisation_DataStateChanged(_sender As Object, _e As DataStateChangedEventArgs)

        Me.MajButtons()

    End Sub

    ''' <summary>
    ''' Attached to the fee's PropertyChanged event; only article properties trigger a refresh.
    ''' </summary>
    Private Sub _Cotisation_PropertyChanged(_sender As Object, _e As System.ComponentModel.PropertyChangedEventArgs)

        ' This is a case-insensitive prefix test, so "ArticlesTous" and "articlesX" both match,
        ' while names such as "TypeFacture" are ignored.
        If _e.PropertyName.StartsWith("Articles", StringComparison.OrdinalIgnoreCase) Then
            Me.MajAffiche_Article()
        End If

    End Sub

    ''' <summary>
    ''' Shows the section field only for categories whose value starts with "CPL". Otherwise the
    ''' field is hidden and emptied, so it keeps no leftover section.
    ''' </summary>
    Private Sub cmbCategorie_ValueChanged(_sender As Object, _e As EventArgs) Handles cmbCategorie.ValueChanged

        ' Affichage de la section clerg� si le panel serveur
        ' MODIFI� LE 11/02/2015 : suite changement sur tarif CPL 2015
        If Me.cmbCategorie.Visible Then
            ' SelectedModel is read as a string, and an empty value hides the field.
            Dim _value As String = CStr(Me.cmbCategorie.SelectedModel)
            ' For example, "CPL1" gives "CPL" and shows the field, while "ABC" hides and empties
            ' it. Nothing changes while the combo itself is hidden.
            If Not (String.IsNullOrEmpty(_value)) AndAlso _value.Substring(0, 3) = "CPL" Then
                Me.txtSectCL.Visible = True
            Else
                Me.txtSectCL.Visible = False
                Me.txtSectCL.Text = String.Empty
            End If
        End If

    End Sub

#End Region

#End Region

    ' MODIFI� LE 11/02/2015 : suite changement sur tarif CPL 2015
    Private Sub MajPanels()

        ' Rubrique de la cotisation
        Dim _item As KryptonListItem = CType(Me.ListBox_Rubriques.SelectedItem, KryptonListItem)

        ' S'il n'est pas d�fini : on quitte
        If _item Is Nothing Then

            ' Invisible le panel
            For Each _panel As KryptonPanel In Me.HeadGrp_Main.Panel.Controls
                ' With no section selected, every panel in the group, panFacturer included, is
                ' hidden and the headings are cleared.
                If _panel.Visible Then _panel.Visible = False
            Next

            ' Gestion affichage du group
            With Me.HeadGrp_Main
                .ValuesPrimary.Heading = String.Empty
                .ValuesPrimary.Image = Nothing
                .ValuesSecondary.Heading = String.Empty
            End With

            Return

        End If

        ' Retrouver les informations de la rubrique 
        Dim _itemInfo As ItemInfo = CType(_item.Tag, ItemInfo)

        ' D�termination du panel par son tag
        Dim _tagValue As Integer = CInt(_itemInfo.TypePanel)
        ' For example, a section whose TypePanel is PanelType.Remise shows panRemise and hides
        ' every other tagged panel. panFacturer is skipped here and is driven by AvecTarif just
        ' below.
        For Each _panel As KryptonPanel In Me.HeadGrp_Main.Panel.Controls
            If _panel IsNot Me.panFacturer Then
                If CInt(_panel.Tag) = _tagValue Then
                    If Not _panel.Visible Then _panel.Visible = True
                Else
                    If _panel.Visible Then _panel.Visible = False
                End If
            End If
        Next

        ' Si la rubrique supporte la facturation : on set le boundItem

        Me.panFacturer.Visible = _itemInfo.AvecTarif

        ' MODIIFIE LE 27/02/2013 : uniquement pour les rubriques facturables
        ' MODIFIE LE 10/06/2013

        If _itemInfo.AvecTarif And Not String.IsNullOrEmpty(_itemInfo.CodeModeDecompte) Then
            ' Only priced sections with a CodeModeDecompte bind an article. ArticlesTous looks it
            ' up by that code, and the binding source then feeds it to the article controls.
            Me._Article = Me._Cotisation.ArticlesTous(_itemInfo.CodeModeDecompte)
            Me.dBindArticle.DataSource = Me._Article
        Else
            ' Binding to the CotisationArticle type gives the controls the article schema with no
            ' item. _Article is cleared so that MajAffiche_Article sees no article.
            Me.dBindArticle.DataSource = GetType(CotisationArticle)
            Me._Article = Nothing
        End If

        ' Affichage remise en phase avec l'article
        Me.MajAffiche_Article()

        ' Affiche des onglets Bouclage/Forfait
        Me.MajAfficheOnglets()

        ' MODIFI� LE 10/02/2017 : d�sactivation facturation si anomalies (DR-73641)
        Me.chkAFacturer.Enabled =
            (Not _itemInfo.EstCVO Or Not Me._Cotisation.HasDetteCvoTransfereAtm) AndAlso
            (Not _itemInfo.DisableFacturer _
            And Not Me._Cotisation.CotisationValidee)

        ' MODIFI� LE 07/06/2010
        With Me.HeadGrp_Main

            ' Headings are set last, after the checkbox rule above. For example, a CVO section on
            ' a fee with HasDetteCvoTransfereAtm True leaves chkAFacturer disabled whatever
            ' DisableFacturer and CotisationValidee hold.
            .ValuesPrimary.Heading = _item.ShortText
            ' The secondary heading shows the section's description rather than the list text.
            .ValuesSecondary.Heading = _itemInfo.Description

        End With

    End Sub

End Class
End Namespace
