' Shows, in a modal window, the unpaid invoices of one herd's follow-up record and lets the user
' open each one read-only or print the list. The caller builds the form with a service provider
' and a form loader, then must call Init before showing it, because Load reads the follow-up
' record with no null check. Load binds the record, its herd and its invoices to binding sources
' and fills the labels. Activated sets the title and visible controls for the mode. The view
' button and a grid double-click both go through VisuFacture, which asks the loader for the
' matching edit form.
Imports Lordaren.Core.Entities
Imports Lordaren.Facturation.Editions.Etats
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Editions
Imports Lordaren.InterServices.Objets
Imports GallaTor.Extensions
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Winforms.Core
Imports GallaTor.Winforms.KryptonToolkit
Imports GallaTor.Winforms.KryptonToolkit.Forms

Namespace Facturation.Winforms.KryptonToolkit.Forms.CompteTiers
Public NotInheritable Class DetailImpayeTiers
    Inherits BaseForm

#Region " Propriétés privées "
    ''' <summary>
    ''' Supplies the edit forms for contribution complements, orders and plain invoices that
    ''' VisuFacture opens read-only.
    ''' </summary>
    Private ReadOnly _FMajLoader As BaseMajFormLoader

    Private _Suivi As SuiviImpaye
    ''' <summary>
    ''' Set from the record in Init and bound to the grid; OnCompteElements also uses its count to
    ''' enable the view button.
    ''' </summary>
    Private _Factures As FactureCollection

    ''' <summary>
    ''' Chooses the title, the visible controls and the print template; only the two handled values
    ''' are accepted, and any other one throws on activation or printing.
    ''' </summary>
    Private _Mode As ModeSuiviImpayeTiers
#End Region

#Region " Constructeurs "

    Public Sub New(
        ByVal services As IServiceProvider,
        ByVal fMajLoader As BaseMajFormLoader
                  )
        MyBase.New(services)

        'Cet appel est requis par le concepteur.
        InitializeComponent()

        'Ajouter une initialisation quelconque après l'appel InitializeComponent().
        _FMajLoader = fMajLoader
    End Sub

#End Region

#Region " Méthodes publiques "

    ''' <summary>
    ''' Only stores its arguments, so an unsupported mode is not caught here but when the window is
    ''' activated.
    ''' </summary>
    Public Sub Init(
        ByVal suivi As SuiviImpaye,
        ByVal mode As ModeSuiviImpayeTiers
                   )
        If suivi Is Nothing Then Throw New ArgumentNullException(NameOf(suivi))

        _Suivi = suivi
        _Factures = suivi.Factures
        _Mode = mode
    End Sub

#End Region

#Region " Méthodes privées "

    ''' <summary>
    ''' Runs on every activation, not only the first, so the title and visibility are set again each
    ''' time the window gets focus.
    ''' </summary>
    Private Sub DetailImpayeTiers_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        Select Case _Mode
            Case ModeSuiviImpayeTiers.ControleLaitier
                Me.Text = "Contrôle Laitier - Détail des impayés d'un cheptel"
                txtSecteurCL.Visible = True
                panEspeces.Visible = False
            Case ModeSuiviImpayeTiers.IpgFlagPasseport
                Me.Text = "IPG/CPB - Détail des impayés d'un cheptel"
                txtSecteurCL.Visible = False
                panEspeces.Visible = True
            Case Else
                Throw New InvalidOperationException("Le mode '{0}' n'est pas pris en charge dans cette fenêtre.".ToFormatInvariant(_Mode))
        End Select
    End Sub

    Private Sub DetailImpayeTiers_Load(
        ByVal sender As Object, ByVal e As EventArgs
                                      ) Handles Me.Load
        'Liaison des données.
        dBindFactures.DataSource = _Factures
        dBindSuivi.DataSource = _Suivi
        ' Throws if Init was not called first, because _Suivi is then Nothing.
        dBindTiers.DataSource = _Suivi.Cheptel

        'Affichage du numéro de tiers.
        lblNumTiers.Visible = (_Suivi.Cheptel IsNot Nothing AndAlso
                               _Suivi.Cheptel.NumeroTiers IsNot Nothing AndAlso
                               Not _Suivi.Cheptel.NumeroTiers.TypeTiers = TypeTiersEnum.GroupementPrestation)

        'Affichage du flag pasport.
        lblCheptelFlague.Visible = (_Suivi.Cheptel IsNot Nothing AndAlso
                                    _Suivi.Cheptel.InfoCheptel IsNot Nothing AndAlso _Suivi.Cheptel.InfoCheptel.EstFlaguePasseport)

        txtSecteurCL.Text = _Suivi.NomAgentCL

        Dim dateDernPaiement As Date = _Suivi.DateDernierPaiement
        ' Nothing converted to Date is Date.MinValue, so a record whose last payment date was
        ' never set shows "N/A" instead of 01/01/0001.
        If Date.Compare(dateDernPaiement, Nothing) = 0 Then
            txtDtDernPaiement.Text = "N/A"
        Else
            txtDtDernPaiement.Text = dateDernPaiement.ToShortDateString()
        End If

        ' C2 formats the total as currency with two decimals, for example 1234.5 becomes 1234.50
        ' with the currency symbol, followed by "TTC".
        lblMontantImpaye.Text = "{0:C2} TTC".ToFormat(_Suivi.TotalImpayeTtc)

        'Compte des éléments.
        CompteElements()
    End Sub

    Private Sub Btn_Fermer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFermer.Click
        Close()
    End Sub

    Private Sub btnViewDetail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnViewDetail.Click
        'Voir la facture.
        VisuFacture()
    End Sub

    Private Sub btnPrintListeFactImpaye_Click(
        ByVal sender As Object, ByVal e As EventArgs
                                             ) Handles btnPrintListeFactImpaye.Click
        ' Without a herd the click does nothing, with no message to the user.
        If _Suivi.Cheptel IsNot Nothing Then
            CursorSetHourglass()
            StatusSetInfo(FormIcons.Imprime, "Impression des factures impayées en cours ...")
            'Initialisation des organismes :
            Dim listOrga As New StringComboItemCollection
            ' Four organisations are grouped under the single choice "X_ELE", so the print form
            ' gets one entry that covers all four.
            Dim orgAd As OrganismeCollection = OrganismeCollection.NewInstance()
            orgAd.Add(Organisme.GetOrganisme("CAIAE"))
            orgAd.Add(Organisme.GetOrganisme("CARAE"))
            orgAd.Add(Organisme.GetOrganisme("CRAEL"))
            orgAd.Add(Organisme.GetOrganisme("EDE67"))
            listOrga.Add("X_ELE", "Elevage uniquement (CAIA + CARA + CRA + CA67)", orgAd)

            Dim strMode As String
            Dim modeleListeFactureImpaye As ModeleListeFactureImpaye
            Dim factures As FactureCollection
            Select Case _Mode
                Case ModeSuiviImpayeTiers.ControleLaitier
                    strMode = "Impression d'une liste d'impayés d'un tiers"
                    modeleListeFactureImpaye = ModeleListeFactureImpaye.ControleLaitier
                Case ModeSuiviImpayeTiers.IpgFlagPasseport
                    strMode = "Impression d'une liste d'impayés IPG/CPB d'un tiers"
                    modeleListeFactureImpaye = ModeleListeFactureImpaye.IpgPassport
                Case Else
                    Throw New InvalidOperationException("Le mode '{0}' n'est pas pris en charge dans cette fenêtre.".ToFormatInvariant(_Mode))
            End Select
            ' The print form gets invoices reloaded from the record, not the collection bound to
            ' the grid.
            factures = FactureCollection.Load(_Suivi)

            Using fEtat As New PrintEtatFactureImpayeTiers(Services)
                fEtat.Init(factures, _Suivi.Cheptel, listOrga, strMode, modeleListeFactureImpaye)
                fEtat.ShowDialog(InitialFormPosition.Default, Me)
            End Using
            ' The status text and hourglass cursor are reset only after the modal print dialog has
            ' closed.
            ResetAllStatusInfo()
            CursorSetDefaut()
        End If
    End Sub

    Private Sub dGrid_Factures_DoubleClick(
        ByVal sender As Object, ByVal e As EventArgs
                                          ) Handles dGrid_Factures.DoubleClick
        'Visualisation de la facture.
        VisuFacture()
    End Sub

    Private Sub dGrid_Factures_DataError(
        ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs
                                        ) Handles dGrid_Factures.DataError
        ' A failed commit is cancelled, so the grid does not accept the bad value; errors in other
        ' contexts are left as they are.
        If e.Context = DataGridViewDataErrorContexts.Commit Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    Private Sub lblCodeOctagri_LinkClicked(
        ByVal sender As Object, ByVal e As EventArgs
                                          ) Handles lblCodeOctagri.LinkClicked
        ' The link is opened only when a herd is attached. The object returned by OpenUrl is
        ' disposed as soon as the call returns.
        If _Suivi.Cheptel IsNot Nothing Then
            'Lancer le lien dans un browser.
            Using GallaTor.Common.Navigateur.OpenUrl(_Suivi.Cheptel.LienHttpOctagri)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' When the grid has no rows the total is forced to 0 rather than taken from the record; for
    ''' example, 3 invoices with 450 due show "Nb factures : 3 - Total : 450,00" in currency format.
    ''' </summary>
    Protected Overrides Sub OnCompteElements(
        ByVal e As EventArgs
                                            )
        MyBase.OnCompteElements(e)

        Dim nbFactures As Integer = dBindFactures.Count
        If nbFactures = 0 Then
            StatusSetInfo(FormIcons.Information, "Nb factures : {0} - Total : {1:C2}", 0, 0)
        Else
            StatusSetInfo(FormIcons.Information, "Nb factures : {0} - Total : {1:C2}", nbFactures, _Suivi.TotalImpayeTtc)
        End If

        'Activer ou désactiver "btnViewDetail".
        btnViewDetail.Enabled = (_Factures IsNot Nothing AndAlso _Factures.Count <> 0)
    End Sub


    ''' <summary>
    ''' Opens the current grid row read-only. A contribution complement is checked first, then an
    ''' order, and any other invoice falls to the invoice form, so an invoice having both is shown
    ''' as a contribution.
    ''' </summary>
    Private Sub VisuFacture()
        'Visualisation de la facture.
        Dim fact As Facture = TryCast(dBindFactures.Current, Facture)
        If fact IsNot Nothing Then
            If fact.HasComplementCotisation Then
                'C'est un complément de cotisation.
                Dim cft As Cotisation = fact.ComplementCotisation.Copy
                'Charger la fenêtre de complément de cotisation en modalité.
                Dim fCotisBase As IMajCotisationForm = _FMajLoader.NewMajCotisationForm(cft)
                ' The loader can return Nothing; the user then gets an error message and nothing
                ' is opened.
                If fCotisBase Is Nothing Then
                    UserMessage.MessageCritical(
                        "Affichage impossible",
                        "Une erreur s'est produite dans le chargement de la fenêtre de mise à jour des cotisations à partir du 'Loader'."
                                               )
                    Return
                End If
                fCotisBase.LectureSeule = True
                fCotisBase.ShowDialog(InitialFormPosition.Default, Me)
                ' The interface is not known to be IDisposable, so the form is disposed only if
                ' its object supports it.
                TryCast(fCotisBase, IDisposable)?.Dispose()
            ElseIf fact.HasCommande Then
                'C'est un compte rendu de commande.
                Dim cmd As Commande = fact.Commande.Copy
                'Charger la fenêtre de commande en modalité.
                Dim fCommande As IMajCommandeForm = _FMajLoader.NewMajCommandeForm(cmd)
                If fCommande Is Nothing Then
                    UserMessage.MessageCritical(
                        "Affichage impossible",
                        "Une erreur s'est produite dans le chargement de la fenêtre de mise à jour des commandes à partir du 'Loader'."
                                               )
                    Return
                End If
                fCommande.LectureSeule = True
                fCommande.ShowDialog(InitialFormPosition.Default, Me)
                TryCast(fCommande, IDisposable)?.Dispose()
            Else
                'C'est une facture.
                'Charger la fenêtre des factures en modalité.
                Using fFacture As IMajFactureForm = _FMajLoader.NewMajFactureForm(fact)
                    If fFacture Is Nothing Then
                        UserMessage.MessageCritical(
                            "Affichage impossible",
                            "Une erreur s'est produite dans le chargement de la fenêtre de mise à jour des factures à partir du 'Loader'."
                                                   )
                        Return
                    End If
                    fFacture.LectureSeule = True
                    fFacture.ShowDialog(InitialFormPosition.Default, Me)
                End Using
            End If
        End If
    End Sub

#End Region

End Class
End Namespace
