Imports Lordaren.Facturation.Editions.Etats
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Objets.DictionarySpecialized
Imports GallaTor.Data
Imports GallaTor.Extensions
Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Public NotInheritable Class CotisationPrintListe
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    ''' <summary>
    ''' Set by Init. False, the default, selects the full billed list. True selects the unpaid list,
    ''' both for loading and for the label.
    ''' </summary>
    Private _Impaye As Boolean

#Region "Window events"

    Public Sub New(services As IServiceProvider)
        MyBase.New(services)

        'Cet appel est requis par le concepteur.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Reloads the types at once, because the label and the buttons depend on the flag.
    ''' </summary>
    Public Sub Init(bImpaye As Boolean)
        _Impaye = bImpaye

        'Chargement des types de cotisation
        LoadTypeCotisation()
    End Sub

    'Lors du chargement du formulaire
    Private Sub For_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'Remplir la liste des années
        ctlAnnee.FillAnnees(2004)

        'Chargement des espèces
        Dim dict As CotisationEspeceDictionary = CotisationEspeceDictionary.NewInstance()
        Dim oColEspeces As New RefDiversComboItemCollection
        For Each oEspece As RefFacturationDivers In RefFacturationDiversCollection.NewInstance(dict.Values)
            oColEspeces.Add(oEspece)
        Next
        cmbEspece.Initialize(oColEspeces)

        ctlPrinter.ReloadPrinters()

        'Vérifier qu'une imprimante est installée et NE PAS AFFICHER Le FORMULAIRE s'il n'en existe pas
        If ctlPrinter.Count = 0 Then
            ' With no printer, neither print nor preview can run, so the window is closed from
            ' Load.
            UserMessage.MessageCritical("Pas d'imprimante installée !", "L'impression demandée va être annulée car aucune imprimante n'est installée sur cet ordinateur.")
            Me.Close()
        End If
    End Sub

#End Region 'Window events

#Region "Chargement"

    'Lorsque l'année de cotisation est changée, nous rechargeon les cotisations extraites
    Private Sub ctlAnnee_AnneeChanged(sender As Object, e As EventArgs) Handles ctlAnnee.AnneeChanged
        LoadTypeCotisation()
    End Sub

    ''' <summary>
    ''' Each setter calls MajAffiche so that the spinner's enabled state follows the new bounds.
    ''' </summary>
    Public Property NombreCopies As Integer
        Get
            Return Convert.ToInt32(nud_NbCopies.Value)
        End Get
        Set(value As Integer)
            nud_nbCopies.Value = value
            MajAffiche()
        End Set
    End Property
    Public Property NombreCopiesMinimum As Integer
        Get
            Return Convert.ToInt32(nud_NbCopies.Minimum)
        End Get
        Set(value As Integer)
            nud_nbCopies.Minimum = value
            MajAffiche()
        End Set
    End Property
    Public Property NombreCopiesMaximum As Integer
        Get
            Return Convert.ToInt32(nud_NbCopies.Maximum)
        End Get
        Set(value As Integer)
            nud_nbCopies.Maximum = value
            MajAffiche()
        End Set
    End Property
    Public ReadOnly Property MultipleCopieEnabled As Boolean
        Get
            ' With equal bounds only one count is possible, for example Minimum = Maximum = 1, so
            ' the spinner is disabled.
            Return nud_NbCopies.Minimum <> nud_NbCopies.Maximum
        End Get
    End Property

    Public ReadOnly Property Imprimante As String
        Get
            Return ctlPrinter.SelectedPrinterName
        End Get
    End Property

    'Affichage des informations
    Private Sub MajAffiche()
        'Mise à jour du libellé de la liste à imprimer
        'On a besoin du type de cotisation pour avoir accès à ces cotisations facturées
        Dim oTypeCotisation As TypeCotisation = TryCast(cmbTypeCotisation.SelectedModel, TypeCotisation)

        Dim strFormat As String = If(_Impaye, "{0} - Liste des impayés", "{0} - Liste complète des cotisations facturées")

        ' With no type selected there is nothing to print, so print and preview stay disabled and
        ' the label is blank.
        If oTypeCotisation Is Nothing Then
            lblTypeImpression.Text = String.Empty
            Btn_Print.Enabled = False
            Btn_Apercu.Enabled = False
        Else
            lblTypeImpression.Text = strFormat.ToFormatInvariant(oTypeCotisation.Libelle)
            Btn_Print.Enabled = True
            Btn_Apercu.Enabled = True
        End If

        nud_NbCopies.Enabled = MultipleCopieEnabled
    End Sub

    Private Sub LoadTypeCotisation()
        'Les cotisations extraites dépendent à la fois du type de cotisation ET du département
        'Comme il n'y a pas toujours un département, il n'y pas toujours de cotisation à charger
        'On complique encore avec le flag de cotisation impayée
        'Charger les départements pour l'organisme courant
        ctlDepartement.InitializeFromOrganisme(ctlOrganisme.Organisme)

        If ctlAnnee.Annee IsNot Nothing AndAlso ctlOrganisme.Organisme IsNot Nothing Then
            'récupération de l'espèce selectionné
            Dim oEspece As RefFacturationDivers = TryCast(cmbEspece.SelectedModel, RefFacturationDivers)

            If oEspece IsNot Nothing Then
                'chargement des types de cotisation de l'année
                Dim oColTypes As New IntegerComboItemCollection
                ' Types depend on species, year and organisation. Changing any one of them calls
                ' this method again.
                For Each oCotisation As TypeCotisation In TypeCotisationCollection.Load(oEspece.ValRef, ctlAnnee.Annee.ToOldAnnee(), ctlOrganisme.Organisme)
                    oColTypes.Add(oCotisation.IdTypeCotisation, oCotisation.Libelle, oCotisation)
                Next
                If oColTypes IsNot Nothing AndAlso oColTypes.Count <> 0 Then
                    cmbTypeCotisation.Initialize(oColTypes)
                    MajAffiche()
                    Exit Sub
                End If
            End If
        End If

        ' Reached when the year, organisation or species is missing, or when no type exists for
        ' them. The list is cleared and MajAffiche then disables both print buttons.
        cmbTypeCotisation.Clear()
        MajAffiche()
    End Sub

#End Region 'Chargement

    Private Sub Btn_Fermer_Click(sender As Object, e As EventArgs) Handles Btn_Fermer.Click
        Close()
    End Sub

    Private Sub PrintButtons_Click(sender As Object, e As EventArgs) Handles Btn_Print.Click, Btn_Apercu.Click
        'Chargement des cotisations pour les éditer
        Dim oTypeCotisation As TypeCotisation = TryCast(cmbTypeCotisation.SelectedModel, TypeCotisation)
        ' The selection may be cleared between the display update and the click.
        If oTypeCotisation Is Nothing Then Exit Sub

        Dim oFactureCollection As FactureCollection
        If _Impaye Then
            ' The unpaid list differs from the full list only in the third and fourth TriState
            ' arguments. The full list leaves them Undefined.
            oFactureCollection = FactureCollection.LoadCotisations(oTypeCotisation, ctlDepartement.Departement, GallaTor.Objets.Core.TriState.True, GallaTor.Objets.Core.TriState.True, GallaTor.Objets.Core.TriState.False, GallaTor.Objets.Core.TriState.False, True, True, True, True, AddressOf HandleBaseFormEvents)
        Else
            oFactureCollection = FactureCollection.LoadCotisations(oTypeCotisation, ctlDepartement.Departement, GallaTor.Objets.Core.TriState.True, GallaTor.Objets.Core.TriState.True, GallaTor.Objets.Core.TriState.Undefined, GallaTor.Objets.Core.TriState.Undefined, True, True, True, True, AddressOf HandleBaseFormEvents)
        End If


        ' The report is disposed when the block ends. Its events are connected first so that its
        ' progress reaches this form's status bar, then disconnected.
        Using oEtat As New ListeCotisation(oTypeCotisation, oFactureCollection, ctlPrinter.SelectedPrinterName, NombreCopies)
            ConnectBaseFormEvents(oEtat)
            ' One handler serves both buttons. The sender decides between preview and print.
            If sender Is Btn_Apercu Then
                oEtat.Apercu()
            Else
                oEtat.Imprimer()
            End If
            DisconnectBaseFormEvents(oEtat)
        End Using
    End Sub

#Region "Changement des critères de chargement"

    Private Sub ctlOrganisme_OrganismeChanged(sender As Object, e As EventArgs) Handles ctlOrganisme.OrganismeChanged
        LoadTypeCotisation()
    End Sub

    Private Sub cmbEspece_ValueChanged(sender As Object, e As EventArgs) Handles cmbEspece.ValueChanged
        LoadTypeCotisation()
    End Sub

    Private Sub cmbTypeCotisation_ValueChanged(sender As Object, e As EventArgs) Handles cmbTypeCotisation.ValueChanged
        MajAffiche()
    End Sub

#End Region 'Changement des critères de chargement

#Region "Gestion des mises à jour"

    Protected Overrides Sub BeginExecQueryAction(ByVal e As BeginExecQueryEventArgs)
        MyBase.BeginExecQueryAction(e)

        StatusSetInfo(FormIcons.Loupe, "Recherche des cotisations extraites ...")
    End Sub

    Protected Overrides Sub BeginLoadDataAction(ByVal e As BeginLoadDataEventArgs)
        MyBase.BeginLoadDataAction(e)

        StatusSetInfo(FormIcons.Import, "Chargement des données ...")
    End Sub

#End Region 'Gestion des mises à jour

End Class
End Namespace
