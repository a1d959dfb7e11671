Imports GallaTor.Winforms.KryptonToolkit.Core
Imports GallaTor.Winforms.KryptonToolkit.Forms
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports GallaTor.Data
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Objets.DictionarySpecialized
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References
Imports GallaTor.Winforms.Core
Imports GallaTor.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
''' <summary>
''' Cette fenêtre permet de gérer le paramétrage des types de cotisation.
''' </summary>
Public NotInheritable Class GestionTypeCotis
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

#Region "Champs privés"

    Private _TypeCotisations As TypeCotisationCollection ' Collection des types de cotisations

#End Region

    Public Sub New(services As IServiceProvider)
        MyBase.New(services)

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
	End Sub

#Region "Gestionnaires d'événéments liés au Formulaire"

    Private Sub For_FormLoaded(sender As Object, e As EventArgs) Handles Me.FormLoaded

        LoadTypeCotisations()

    End Sub

    Private Sub For_Load(sender As Object, e As EventArgs) Handles Me.Load

        ctlAnnee.FillAnnees(2004)

        ' Chargement des combobox ( -> Type espèce)
        Dim d As CotisationEspeceDictionary = CotisationEspeceDictionary.NewInstance
        Dim colDiv As New RefDiversComboItemCollection
        For Each item As RefFacturationDivers In RefFacturationDiversCollection.NewInstance(d.Values)
            colDiv.Add(item)
        Next
        cmbEspece.Initialize(colDiv)

        ' Cache tout à l'ouverture
        ResetTypeCotisations()

    End Sub

    Private Sub Btn_Fermer_Click(sender As Object, e As EventArgs) Handles Btn_Fermer.Click

        ' Ferme la fenêtre.
        ResetTypeCotisations()
        Close()

    End Sub

    Private Sub btnSupprTypeCotis_Click(sender As Object, e As EventArgs) Handles btnSupprTypeCotis.Click

        ' Supprime les types de cotisations sélectionnés.
        If _TypeCotisations Is Nothing Then Exit Sub

        Dim resp As UserMessageResponse = UserMessage.MessageQuestion(MessageQuestionType.YesNo, _
                                                    "Demande de confirmation", _
                                                    "Vous êtes sur le point de supprimer tous les types de cotisations sélectionnés." & _
                                                     Environment.NewLine & _
                                                    "Voulez-vous réellement supprimer ces type de cotisations ?")
        If resp = UserMessageResponse.Non Then Exit Sub

        ' The For bound is read once, so after a RemoveAt the list is shorter than the loop
        ' expects. Each successful removal restarts the scan from the first item because later
        ' indices have shifted. Selected items that are in use get unselected here, so a restart
        ' skips them.
        For i As Integer = 0 To _TypeCotisations.Count - 1
            ' Guards against indexing past the end once items have been removed during the loop.
            If i > _TypeCotisations.Count - 1 Then Exit For
            If _TypeCotisations(i).Selected = True And _TypeCotisations(i).EstUtilise = False Then
                _TypeCotisations(i).Delete()
                If _TypeCotisations(i).SaveToDatabase = True Then
                    ' The item has already been marked deleted and saved, so this only drops it
                    ' from the displayed list.
                    _TypeCotisations.RemoveAt(i)
                    ' Next raises i to 0. For example, with three items and the one at index 1
                    ' removed, the scan restarts over the two left.
                    i = -1
                End If
            Else
                _TypeCotisations(i).Selected = False
            End If
        Next

        LoadTypeCotisations()

    End Sub

    Private Sub btnNew_Click(sender As System.Object, e As System.EventArgs) Handles btnNew.Click

        ' Créer un nouveau type de cotisation.
        If cmbEspece.SelectedValue Is Nothing OrElse ctlOrganisme.Organisme Is Nothing Then Exit Sub

        Dim typCotis As TypeCotisation = New TypeCotisation
        With typCotis
            .CodeEspece = cmbEspece.SelectedValue.ToString
            .Campagne = ctlAnnee.Annee.ToOldAnnee()
            .Organisme = ctlOrganisme.Organisme
            .CodeOrganismePrestation = ctlOrganisme.Organisme.IdOrganisme
        End With
        AfficherDetail(typCotis, ModeMajObjet.Ajout)

    End Sub

    ''' <summary>
    ''' With an empty grid Current is Nothing, and AfficherDetail then returns without opening
    ''' anything.
    ''' </summary>
    Private Sub dGrid_Commandes_DoubleClick(sender As Object, e As EventArgs) Handles dGrid_Cotisations.DoubleClick

        ' Modifie le type de cotisation sur lequel on effectue un double-clic.
        AfficherDetail(CType(dBindTypeCotisations.Current, TypeCotisation), ModeMajObjet.Modification)

    End Sub

    Private Sub dGrid_Commandes_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dGrid_Cotisations.CurrentCellDirtyStateChanged

        ' Gestionnaire d'événement qui valide immédiatement les modifications 
        '  lors du clic sur la case à cocher.

        Dim monGrid As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView = CType(sender, GallaTor.Winforms.KryptonToolkit.Controls.DataGridView)
        If TypeOf (monGrid.CurrentCell) Is DataGridViewCheckBoxCell Then
            ' Commits the checkbox at once instead of on cell leave, so Selected, the counters and
            ' the delete button follow each click.
            dGrid_Cotisations.CommitEdit(DataGridViewDataErrorContexts.Commit)
            CompteElements()
            dBindTypeCotisations.ResetCurrentItem()
        End If

    End Sub

    Private Sub dGrid_Commandes_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) _
        Handles dGrid_Cotisations.DataError
        ' Empêche l'affichage d'un message d'erreur lors de l'affichage de la grille.
        If e.Context = DataGridViewDataErrorContexts.Display Then e.Cancel = True
    End Sub

#End Region

#Region "Gestionnaires d'événements SOURIS liés aux Menus"

    Private Sub TypeCotisationUpdated(sender As Object, e As TypeCotisationUpdatedEventArgs)

        ' Si le type de cotisation a pu être ajoutée/modifiée/supprimée on met à jour la liste.
        If _TypeCotisations Is Nothing OrElse e.CurrentTypeCotisation Is Nothing Then Exit Sub

        ' Returns -1 when the object is not in the current list.
        Dim itemIndex As Integer = _TypeCotisations.FindObjectIndexByGuid(e.CurrentTypeCotisation.ObjectId)
        Select Case e.Action
            Case ActionRealiseSurObjet.Add
                ' An add event for an object already listed is ignored, so no duplicate row
                ' appears.
                If itemIndex <> -1 Then Exit Sub
                '' Si il est ajouté on l'ajoute a la collection
                _TypeCotisations.Add(e.CurrentTypeCotisation)

            Case ActionRealiseSurObjet.Updated
                ' Updates to a type outside the current filter are ignored.
                If itemIndex = -1 Then Exit Sub
                _TypeCotisations(itemIndex) = e.CurrentTypeCotisation

            Case ActionRealiseSurObjet.Delete
                ' Case inutile, mais pour ne pas oublier une potentielle action 
                '  sur un type de cotisation, on en laisse le traitement "comme un exemple".

            Case ActionRealiseSurObjet.Invalidate
                'Pas de traitement pour ce Case

            Case ActionRealiseSurObjet.None
                'Pas de traitement pour ce Case

        End Select

        ' Every change made from the detail window leaves the list with nothing selected.
        _TypeCotisations.SelectNone()
        CompteElements()

    End Sub

    Private Sub selectionCtls_Changed(sender As Object, e As EventArgs) Handles ctlOrganisme.OrganismeChanged, ctlAnnee.AnneeChanged, cmbEspece.ValueChanged

        ' Si un type de cotisation est sélectionné on génère la liste
        LoadTypeCotisations()

    End Sub

    Private Sub MultiSel_Liste_SelectAll(sender As Object, e As EventArgs) Handles MultiSel_Liste.SelectAll

        ' Sélectionne tous les types de cotisations.
        _TypeCotisations.SelectAll()
        CompteElements()

    End Sub

    Private Sub MultiSel_Liste_SelectNone(sender As Object, e As EventArgs) Handles MultiSel_Liste.SelectNone

        _TypeCotisations.SelectNone()
        CompteElements()

    End Sub

#End Region

#Region "Méthodes PRIVÉES "

    Private Sub AfficherDetail(typeCotis As TypeCotisation, mode As ModeMajObjet)

        ' Affiche ou l'ajout ou la modification d'un types de cotisation.

        If typeCotis Is Nothing Then Exit Sub

        Using fiche As New MajTypeCotisation(Services)
            ' Updates arrive through this event while the modal window is open. The handler is
            ' detached before the window is disposed.
            AddHandler fiche.TypeCotisationUpdated, AddressOf Me.TypeCotisationUpdated
            fiche.Init(typeCotis, mode)
            fiche.ShowDialog(InitialFormPosition.CenterParent, Me)
            RemoveHandler fiche.TypeCotisationUpdated, AddressOf Me.TypeCotisationUpdated
        End Using

    End Sub

    Private Sub ResetTypeCotisations()

        ' Réinitialise l'affichage des types de cotisations

        dBindTypeCotisations.DataSource = GetType(TypeCotisation)
        _TypeCotisations = Nothing
        dBindTypeCotisations.ResetBindings(False)
        CompteElements()

    End Sub

    Protected Overrides Sub OnCompteElements(e As EventArgs)

        ' Mise à jour des compteurs.
        MyBase.OnCompteElements(e)

        ' After a reset the source is bound to the type and _TypeCotisations is Nothing, so the
        ' empty branch must not read it.
        With dBindTypeCotisations
            If .Count = 0 Then
                StatusSetInfo(FormIcons.Information, _
                              "Nb de types de cotisations : {0} - Nb de types de cotisations sélectionnés : {1}", _
                              0, 0)
            Else
                StatusSetInfo(FormIcons.Information, _
                              "Nb de types de cotisations : {0} - Nb de types de cotisations sélectionnés : {1}", _
                              .Count, _TypeCotisations.NombreTotalSelectionne)
            End If
        End With
        MultiSel_Liste.LinkedElementsCount = dBindTypeCotisations.Count

        ' Deletion stays disabled while no list is loaded.
        btnSupprTypeCotis.Enabled = ((_TypeCotisations IsNot Nothing AndAlso _TypeCotisations.SelectedItemsCanBeDeleted))

    End Sub

    Private Sub LoadTypeCotisations()

        ' Charge la liste des types de cotisations
        Dim espece As RefFacturationDivers = CType(cmbEspece.SelectedModel, RefFacturationDivers)
        ' Until Loaded is set, filter changes raised while the controls are filled only reset the
        ' grid. The first real load comes from For_FormLoaded.
        If ctlOrganisme.Organisme Is Nothing Or ctlAnnee.Annee Is Nothing Or espece Is Nothing Or Not Loaded Then
            ResetTypeCotisations()
            Exit Sub
        End If

        ' Uses the same ToOldAnnee conversion as btnNew_Click, so a new type carries the campaign
        ' the list is filtered on.
        _TypeCotisations = TypeCotisationCollection.Load(espece.ValRef, ctlAnnee.Annee.ToOldAnnee, ctlOrganisme.Organisme, AddressOf HandleBaseFormEvents)
        _TypeCotisations.SelectNone()
        ' The delete handler deletes and saves each item itself before removing it from the list.
        _TypeCotisations.DeleteOnListRemove = False

        If _TypeCotisations Is Nothing Then
            dBindTypeCotisations.DataSource = GetType(TypeCotisation)
        Else
            dBindTypeCotisations.Position = 0
            dBindTypeCotisations.DataSource = _TypeCotisations
        End If

        dBindTypeCotisations.ResetBindings(False)
        CompteElements()

    End Sub

    Protected Overrides Sub BeginExecQueryAction(e As BeginExecQueryEventArgs)
        MyBase.BeginExecQueryAction(e)
        StatusSetInfo(FormIcons.Loupe, "Recherche des types de cotisations ...")
    End Sub

    Protected Overrides Sub BeginLoadDataAction(e As BeginLoadDataEventArgs)
        MyBase.BeginLoadDataAction(e)
        StatusSetInfo(FormIcons.Import, "Chargement des types de cotisations ...")
    End Sub

#End Region
End Class

End Namespace
