' Drives the per-fee tabs of the cotisation edit form. The MajAffiche_ routines lock or unlock
' inputs according to CotisationValidee and fill the explanatory labels. The button handlers
' reload source data (sheep/goat census, APCA follow-up, notification subscriptions, CPB calves,
' circulation documents, poultry details) into the shared _Cotisation object. After a handler
' changes _Cotisation it calls ResetCurrentItem on the matching binding source so the bound
' controls reread the values. Poultry detail edits come back from ctlDetailVolaille into the
' cotisation's detail collection, which then triggers a recount of the hardship-fund boxes and
' regeneration of the articles.
Imports GallaTor.Extensions
Imports GallaTor.Objets.Core
Imports GallaTor.UI.Core
Imports Lordaren.Elevage.Objets.Arsoe
Imports Lordaren.Elevage.Objets.Gds
Imports Lordaren.Facturation.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation

    Partial Public NotInheritable Class MajCotisation
        Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm
        Implements CompteTiers.IMajCotisationForm

#Region "RECENSEMENT OC"

        ''' <summary>
        ''' Requires both Tiers and TypeCotisation, because the census year bound is taken from the
        ''' type's campaign.
        ''' </summary>
        Private Sub btn_ReloadRecensement_Click(sender As Object, e As EventArgs) Handles btn_ReloadRecensement.Click
            If (_Cotisation IsNot Nothing) AndAlso (_Cotisation.Tiers IsNot Nothing) AndAlso (_Cotisation.TypeCotisation IsNot Nothing) Then

                Dim cheptelTiers As Cheptel = _Cotisation.Tiers
                If cheptelTiers Is Nothing Then
                    UserMessage.MessageCritical("CHEPTEL NON TROUVE", "Les données du cheptel 'FR {0}' n'ont pas pû être chargées.", _Cotisation.NumeroTiers)
                    Exit Sub
                End If

                ' The year passed is the campaign minus one, so a 2024 cotisation asks for census
                ' data bounded by 2023. The result may be Nothing, which MajCvoOvinsCaprins_2015
                ' reports as a switch to the forfait.
                Dim recensement = RecensementOC.LoadMaxAnnee(cheptelTiers, _Cotisation.TypeCotisation.Campagne - 1)

                MajCvoOvinsCaprins_2015(recensement)
                ' Without this reset the form keeps showing the CVO values that were bound before
                ' the census was applied.
                dBindCotisation.ResetCurrentItem()

            End If
        End Sub

        ''' <summary>
        ''' Applies the census to the cotisation and tells the user which basis the CVO now uses.
        ''' </summary>
        Private Sub MajCvoOvinsCaprins_2015(rec As RecensementOC)
            Dim txt As String

            ' Must run before AvecNewForfaitCvoOC is read, because the message describes the state
            ' after the census has been applied.
            _Cotisation.AppliquerCvoOvinsCaprins2015(rec)
            If (rec Is Nothing) Then
                txt = "La C.V.O de cette cotisation est désormais calculée sur la base du forfait."
            Else
                ' Even with a census present, the cotisation may still end up on the forfait, and
                ' then the forfait message is shown instead of the census year.
                If (_Cotisation.AvecNewForfaitCvoOC) Then
                    txt = "La C.V.O de cette cotisation est désormais calculée sur la base du forfait."
                Else
                    txt = "La C.V.O de cette cotisation est désormais calculée sur la base recensement {0}.".ToFormat(rec.AnneeBdni.Notation4Chiffres)
                End If

            End If

            UserMessage.MessageInformation("Mise à jour effectuée.", txt)

        End Sub

#End Region

#Region "SUIVI APCA"

        ''' <summary>
        ''' Once the cotisation is validated, the bovine count can no longer be typed in or
        ''' reloaded.
        ''' </summary>
        Private Sub MajAffiche_SuiviAPCA()
            If (_Cotisation Is Nothing) Then Exit Sub

            txtNbBovinSuiviAPCA.TextEnabled = Not _Cotisation.CotisationValidee
            ' The rounding label is shown only when the fee type rounds the bovine count.
            lblSuiviNombreArrondi.Visible = _Cotisation.TypeCotisation.NombreBovinsArrondi
            btnRechargerSuiviAPCA.Enabled = Not _Cotisation.CotisationValidee

        End Sub

        ''' <summary>
        ''' Loads the 'TBE003' APCA value for the cotisation's period and stores it as the bovine
        ''' count.
        ''' </summary>
        Private Sub btnRechargerSuiviAPCA_Click(sender As Object, e As EventArgs) Handles btnRechargerSuiviAPCA.Click
            If (_Cotisation Is Nothing) OrElse (_Cotisation.TypeCotisation Is Nothing) Then Exit Sub

            Me.CursorSetHourglass()
            Dim svpa = SuiviApca.Load(New IdentifiantCheptel(_Cotisation.NumeroTiers), _Cotisation.PeriodeSuiviApca, "TBE003")
            Dim typeCoti = _Cotisation.TypeCotisation

            ' The cursor is restored before any message box, so the error dialog never appears
            ' under the hourglass.
            Me.CursorSetDefaut()

            ' With no value found, NombreBovins is left untouched.
            If (svpa Is Nothing) Then
                UserMessage.MessageCritical("SUIVI APCA NON TROUVEE", "Aucune valeur 'TBE003' n'a pû être chargée pour la periode '{0}' pour le cheptel '{1}'.", _Cotisation.PeriodeSuiviApca, _Cotisation.NumeroTiers.ToString)
                Exit Sub
            End If

            'récupération du nbre de bovins
            _Cotisation.NombreBovins = If(typeCoti.NombreBovinsArrondi, svpa.Valeur.Arrondi(0), svpa.Valeur)

            ' After NombreBovins has been set from the APCA value (rounded to zero decimals when
            ' NombreBovinsArrondi is set, e.g. 12.6 gives a whole number), only the three counting
            ' modes SQAV, SQAJ and SQAX reload the ASDA shares, since those shares depend on the
            ' new count.
            If _Article IsNot Nothing AndAlso
                (_Article.CodeModeDecompte = "SQAV" OrElse
                _Article.CodeModeDecompte = "SQAJ" OrElse
                _Article.CodeModeDecompte = "SQAX") Then

                _Cotisation.ChargerPartsAsda()
            End If

            dBindCotisation.ResetCurrentItem()

        End Sub

#End Region

#Region "FORFAIT NOTIFICATION ELECTRONIQUE"

        ''' <summary>
        ''' Sets the subscription date label to the last day of the year before the campaign, then
        ''' enables the checkboxes by species. For species other than BO and OC the checkbox states
        ''' are left as they were.
        ''' </summary>
        Private Sub MajAffiche_ForfaitNotifElect()

            If (_Cotisation Is Nothing) Then Exit Sub

            'mise à jour des dates par défaut
            lblDtAboInternet.Value = (_Cotisation.Campagne - 1).DernierJour

            'désactivation des checkbox pour les cotisation validées
            Select Case _Cotisation.CodeEspece
                ' Bovine cotisation: the bovine checkboxes and the FTP checkbox follow the
                ' validation state, and the ovine checkboxes stay disabled.
                Case "BO"
                    ckEstElevageBovin.Enabled = Not _Cotisation.CotisationValidee
                    ckEstElevageOvin.Enabled = False

                    ckSiteNeutreBovin.Enabled = Not _Cotisation.CotisationValidee
                    ckSiteNeutreOvin.Enabled = False

                    ckLogicielFTP.Enabled = Not _Cotisation.CotisationValidee

                ' Sheep/goat cotisation: the mirror of the bovine case, with the bovine checkboxes
                ' disabled.
                Case "OC"
                    ckEstElevageBovin.Enabled = False
                    ckEstElevageOvin.Enabled = Not _Cotisation.CotisationValidee

                    ckSiteNeutreBovin.Enabled = False
                    ckSiteNeutreOvin.Enabled = Not _Cotisation.CotisationValidee

                    ckLogicielFTP.Enabled = Not _Cotisation.CotisationValidee
            End Select

            'si la cotisation n'est pas valid alors on recharge les données
            btnRechargerForfaitNotifElect.Enabled = Not _Cotisation.CotisationValidee

            'recharge les données d'abonnement pour les cas ou elles sont modifiés
            LoadServiceNotifElec()

        End Sub

        ''' <summary>
        ''' Lazy load of the subscriptions. The flag is set only after the binding succeeds, so a
        ''' call made while Tiers is missing will try again on the next display.
        ''' </summary>
        Private Sub LoadServiceNotifElec()
            If _LoadedAbosNotifElec OrElse
                (_Cotisation Is Nothing) OrElse (_Cotisation.Tiers Is Nothing) Then Exit Sub

            Dim cheptelTiers As Cheptel = _Cotisation.Tiers
            If cheptelTiers Is Nothing Then Exit Sub

            ' The grid's binding source is pointed at the freshly loaded collection, which
            ' _AbosNotifElec also keeps.
            _AbosNotifElec = AboNotifElecCollection.Load(cheptelTiers)
            dBindServiceNotifElec.DataSource = _AbosNotifElec
            _LoadedAbosNotifElec = True

        End Sub

        ''' <summary>
        ''' Asks the cotisation to reload its notification subscriptions; this handler does not
        ''' reset any binding afterwards.
        ''' </summary>
        Private Sub btnRechargerForfaitNotifElect_Click(sender As Object, e As EventArgs) Handles btnRechargerForfaitNotifElect.Click
            If (_Cotisation Is Nothing) OrElse (_Cotisation.Tiers Is Nothing) OrElse (_Cotisation.TypeCotisation Is Nothing) Then Exit Sub

            Dim cheptelTiers As Cheptel = _Cotisation.Tiers
            Me.CursorSetHourglass()
            If cheptelTiers Is Nothing Then

                UserMessage.MessageCritical("CHEPTEL NON TROUVE", "Les données du cheptel 'FR {0}' n'ont pas pû être chargées.", _Cotisation.NumeroTiers)

            Else
                _Cotisation.ChargerAbonnementsNotifElec()
            End If
            Me.CursorSetDefaut()

        End Sub

#End Region

#Region "CCPB"

        ''' <summary>
        ''' CPB tab: the bovine count is locked once validated, then the CPB contracts are loaded if
        ''' they have not been already.
        ''' </summary>
        Private Sub MajAffiche_CotisationCPB()
            If (_Cotisation Is Nothing) Then Exit Sub

            txtNbBovins.TextEnabled = Not _Cotisation.CotisationValidee
            btnRechargerSuiviAPCA.Enabled = Not _Cotisation.CotisationValidee

            'recharge les données de contrats CPB pour les cas ou elles sont modifiés
            LoadContratCpb()

        End Sub

        ''' <summary>
        ''' Same load-once pattern as LoadServiceNotifElec, guarded by _LoadedContratCpb.
        ''' </summary>
        Private Sub LoadContratCpb()
            If _LoadedContratCpb OrElse
                (_Cotisation Is Nothing) OrElse (_Cotisation.Tiers Is Nothing) Then Exit Sub

            Dim cheptelTiers As Cheptel = _Cotisation.Tiers
            If cheptelTiers Is Nothing Then Exit Sub

            _ContratsCpb = ContratCpbCollection.Load(cheptelTiers)
            dBindContratCpb.DataSource = _ContratsCpb
            _LoadedContratCpb = True
        End Sub

#End Region

#Region "NAISSANCE CPB"
        ''' <summary>
        ''' Locks the calf count and its reload button once the cotisation is validated.
        ''' </summary>
        Private Sub MajAffiche_NaissancesCpb()
            If (_Cotisation Is Nothing) Then Exit Sub

            txtNbFactVeauxCPB.TextEnabled = Not _Cotisation.CotisationValidee
            btnReloadVeauxCPB.Enabled = Not _Cotisation.CotisationValidee

            ' The period shown runs from the first to the last day of the year before the
            ' campaign, with dates in the current culture's short format.
            lblTitFacturationVeauxCPB.Text = "Facturation des veaux nés en CPB - {0} au {1}".ToFormatInvariant((_Cotisation.Campagne - 1).PremierJour.ToShortDateString, (_Cotisation.Campagne - 1).DernierJour.ToShortDateString)

        End Sub

        ''' <summary>
        ''' Only the tiers number is required here; the cotisation loads the CPB calves itself.
        ''' </summary>
        Private Sub btnReloadVeauxCPB_Click(sender As Object, e As EventArgs) Handles btnReloadVeauxCPB.Click
            If (_Cotisation Is Nothing) OrElse
               (_Cotisation.NumeroTiers Is Nothing) Then Exit Sub

            _Cotisation.ChargerVeauxCpb()

            dBindCotisation.ResetCurrentItem()

        End Sub
#End Region

#Region "CIRCULATION DCO"

        ''' <summary>
        ''' Locks the circulation-document inputs once the cotisation is validated.
        ''' </summary>
        Private Sub MajAffiche_DocCircOC()
            If (_Cotisation Is Nothing) Then Exit Sub

            txtNbDocCircOC.TextEnabled = Not _Cotisation.CotisationValidee
            btnRechargeDocCircOC.Enabled = Not _Cotisation.CotisationValidee

            LoadContratCpb()

        End Sub

        ''' <summary>
        ''' Counts the circulation documents with code "P" between the two date pickers and stores
        ''' both the count and a presence flag.
        ''' </summary>
        Private Sub btnRechargeDocCircOC_Click(sender As Object, e As EventArgs) Handles btnRechargeDocCircOC.Click
            If (_Cotisation Is Nothing) Then Exit Sub

            Me.CursorSetHourglass()

            ' DateOnly.FromDateTime drops the time of day, so both bounds are compared as whole
            ' dates.
            Dim col = DocumentCircOCCollection.Load(New IdentifiantCheptel(_Cotisation.NumeroTiers),
                                              DateOnly.FromDateTime(dtxtDebDocCircOC.Value), DateOnly.FromDateTime(dtxtFinDocCircOC.Value),
                                              "P")
            ' A Nothing result is treated like an empty one: no documents and a count of zero.
            If col Is Nothing Then
                _Cotisation.AvecDocumentCirculationOC = False
                _Cotisation.NombreDocumentCirculationOC = 0
            Else
                _Cotisation.AvecDocumentCirculationOC = (col.Count > 0)
                _Cotisation.NombreDocumentCirculationOC = col.Count
            End If

            dBindCotisation.ResetCurrentItem()

            Me.CursorSetDefaut()

        End Sub

#End Region

#Region "FORFAIT ELEVAGE  BOVINS"
        ''' <summary>
        ''' For bovines, the label names the day before the campaign's first day; for example, a
        ''' first day of 1 January 2024 displays 31 December 2023.
        ''' </summary>
        Private Sub MajAffiche_ForfaitELevageBovin()

            If (_Cotisation IsNot Nothing) AndAlso (_Cotisation.TypeCotisation IsNot Nothing) AndAlso (_Cotisation.CodeEspece = "BO") Then
                lblExplicationForfaitOC.Text = "Le forfait élevage est dû pour tous les détenteurs de bovins actifs au {0} et encore actifs au moment de la génération de cette cotisation.".ToFormat(_Cotisation.TypeCotisation.Campagne.PremierJour.AddDays(-1).ToShortDateString)
            End If

        End Sub
#End Region

#Region "FORFAIT ELEVAGE VOLAILLES"
        ''' <summary>
        ''' The explanation text is set only for poultry (VO) cotisations.
        ''' </summary>
        Private Sub MajAffiche_ForfaitElevageVolaille()
            If (_Cotisation IsNot Nothing) AndAlso (_Cotisation.TypeCotisation IsNot Nothing) AndAlso (_Cotisation.CodeEspece = "VO") Then
                lblExplicationForfaitElevageVolailles.Text = "Le forfait élevage est dû pour tous les producteurs de volailles qui cotisent à l'A.T.M Avicole. Elle sert à couvrir les frais de gestion."
            End If
        End Sub
#End Region

#Region "Détail Cotisation Volailles"

        ''' <summary>
        ''' Cancelling stops the grid from raising its default error dialog when a cell value cannot
        ''' be displayed or parsed.
        ''' </summary>
        Private Sub dGridVolailles_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dGridVolailles.DataError
            e.Cancel = True
        End Sub

        ''' <summary>
        ''' Loads the selected poultry detail row into the detail control for editing.
        ''' </summary>
        Private Sub dGridVolailles_DoubleClick(sender As Object, e As EventArgs) Handles dGridVolailles.DoubleClick
            If (_Cotisation Is Nothing) Then Exit Sub
            Dim detailVolaille = CType(dBindDetailVolaille.Current, DetailCotisationVolaille)
            If detailVolaille IsNot Nothing Then
                ctlDetailVolaille.LoadDetailCotisationVolaille(detailVolaille)
            End If

        End Sub

        ''' <summary>
        ''' Receives edits saved in the detail control and applies them to the cotisation's poultry
        ''' collection.
        ''' </summary>
        Private Sub ctlDetailVolaille_DetailCotisationVolailleUpdated(sender As Object, e As DetailCotisationVolailleUpdatedEventArgs) Handles ctlDetailVolaille.DetailCotisationVolailleUpdated
            Try
                'Assure que le détail soit lié à la cotisation (peut-être pas le cas des créations)
                e.CurrentDetailCotisationVolaille.CodeCotisation = _Cotisation.IdComplementCotisation
                ' Aucune means the control saved nothing, so only the grid row is refreshed.
                If (e.Action <> ActionRealiseSurObjet.Aucune) Then
                    With _Cotisation.DetailVolailles
                        ' DeleteOnListRemove is forced to True for the duration of UpdateElement,
                        ' so a removal through this path deletes the entity; the caller's setting
                        ' is put back right after.
                        Dim sauvegardeDeleteOnListRemove = .DeleteOnListRemove
                        .DeleteOnListRemove = True
                        .UpdateElement(e.CurrentDetailCotisationVolaille, e.Action)
                        .DeleteOnListRemove = sauvegardeDeleteOnListRemove
                        ' The box count is recalculated before the articles are regenerated, so
                        ' the regenerated articles use the new quantity.
                        RecalculCaisseCoupDurVolaille()
                        _Cotisation.RegenererArticles()
                    End With
                End If
                dBindDetailVolaille.ResetCurrentItem()
            Catch exArgNull As ArgumentNullException
                UserMessage.MessageException(exArgNull)
            Catch exUpCol As UpdateEntityCollectionException(Of DetailCotisationVolaille)
                UserMessage.MessageException(exUpCol)
            End Try
        End Sub

        ''' <summary>
        ''' Reloads the poultry details from source under an hourglass cursor.
        ''' </summary>
        Private Sub btnRechargerDetailVolailles_Click(sender As Object, e As EventArgs) Handles btnRechargerDetailVolailles.Click
            If (_Cotisation Is Nothing) Then Exit Sub

            Me.CursorSetHourglass()

            If _Cotisation.ChargerDetailVolailles() Then Me.CursorSetDefaut()

        End Sub

        ''' <summary>
        ''' The detail control is disabled once the cotisation is validated. It receives the
        ''' cotisation id and campaign before Reset, so new entries are tied to this cotisation.
        ''' </summary>
        Private Sub MajAffiche_CvoVolailles()
            If (_Cotisation Is Nothing) Then Exit Sub
            ctlDetailVolaille.Disabled = _Cotisation.CotisationValidee

            'Initialisation du contrôle des détails volaille
            ctlDetailVolaille.CodeCotisation = _Cotisation.IdComplementCotisation
            ctlDetailVolaille.CampagneCotisation = _Cotisation.TypeCotisation.Campagne
            ctlDetailVolaille.Reset()

            btnRechargerDetailVolailles.Enabled = Not _Cotisation.CotisationValidee

        End Sub
#End Region

#Region "Caisse coup dur Volaille"

        ''' <summary>
        '''     Remplit <see cref="lblExplicationCaisseCoupDurVolailles" /> Avec les détails volailles "Coup Dur" utilisés pour faire
        '''     le calcul de cotisation.
        ''' </summary>
        Private Sub MajAffiche_CaisseCoupDurVolaille()
            ' The text is built only for poultry cotisations that have a fee type.
            If (_Cotisation Is Nothing) OrElse (_Cotisation.TypeCotisation Is Nothing) OrElse
               (_Cotisation.CodeEspece <> "VO") Then Exit Sub

            Dim builder = New System.Text.StringBuilder
            builder.Append("La caisse ""Coup dur Volaille"" est calculée automatiquement à partir des mises en place de la période concernée par cette cotisation.")
            builder.AppendLine("Pour cette cotisation, les catégories prises en compte sont :")
            ' One line per hardship-fund category configured on the fee type.
            For Each det In _Cotisation.TypeCotisation.DetailsCoupDurVolaille
                builder.AppendLine("- {0}".ToFormatInvariant(det.LibelleTypeVolaille))
            Next
            builder.Append("Si besoin, les valeurs servant de base de calcul peuvent être corrigées dans la rubrique ""CVO Volailles"".")

            lblExplicationCaisseCoupDurVolailles.Text = builder.ToString

        End Sub

        ''' <summary>
        '''     Recalcule Le Nombre de caisse coup dur volaille en fonction des types volailles du type de cotisation.
        ''' </summary>
        Private Sub RecalculCaisseCoupDurVolaille()
            ' Box count is the total quantity of the detail lines whose poultry type belongs to
            ' the fee type's hardship-fund categories, divided by 1000.
            If _Cotisation Is Nothing Then Exit Sub

            'Les types de volaille de la cotisation
            Dim listTypeVolailles = New HashSet(Of String)
            ' The HashSet removes duplicate categories, so each detail line is counted at most
            ' once.
            For Each det In _Cotisation.TypeCotisation.DetailsCoupDurVolaille
                listTypeVolailles.Add(det.TypeVolaille)
            Next

            'Calcul de la quantité de ce cheptel
            Dim quantiteVolailles = 0D
            For Each det In _Cotisation.DetailVolailles
                If listTypeVolailles.Contains(det.CodeTypeVolaille) Then quantiteVolailles += det.Quantite
            Next
            ' With no matching quantity, both the count and the flag are cleared.
            If quantiteVolailles = 0 Then
                _Cotisation.NombreCaisseCoupDurVolaille = 0
                _Cotisation.AvecCaisseCoupDurVolaille = False
                Exit Sub
            End If
            ' The flag is switched on only when the previous count was zero; if the count was
            ' already non-zero, the flag keeps its current value.
            If _Cotisation.NombreCaisseCoupDurVolaille = 0 Then _Cotisation.AvecCaisseCoupDurVolaille = True
            ' Decimal division with no rounding: 2500 matching birds give 2.5 boxes.
            _Cotisation.NombreCaisseCoupDurVolaille = quantiteVolailles / 1000

        End Sub

#End Region

#Region "RECENSEMENT OC"
        Private Shared Sub MajAffiche_RecensementOC()

        End Sub

#End Region

        ''' <summary>
        ''' Unlike btn_ReloadRecensement_Click, calls LoadMaxAnnee with no campaign year and passes
        ''' the result to MajRecensementOvinsCaprins, then refreshes the bound cotisation.
        ''' </summary>
        Private Sub btnRechargerRecensementOC_Click(sender As Object, e As EventArgs) Handles btnRechargerRecensementOC.Click
            If (_Cotisation IsNot Nothing) AndAlso (_Cotisation.Tiers IsNot Nothing) Then

                Dim cheptelTiers As Cheptel = _Cotisation.Tiers
                If cheptelTiers Is Nothing Then
                    UserMessage.MessageCritical("CHEPTEL NON TROUVE", "Les données du cheptel 'FR {0}' n'ont pas pû être chargées.", _Cotisation.NumeroTiers)
                    Exit Sub
                End If

                Dim recensement = RecensementOC.LoadMaxAnnee(cheptelTiers)

                MajRecensementOvinsCaprins(recensement)
                dBindCotisation.ResetCurrentItem()


            End If

        End Sub
    End Class
End Namespace
