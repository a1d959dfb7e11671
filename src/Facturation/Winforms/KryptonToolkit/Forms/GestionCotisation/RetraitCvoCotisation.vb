' Form for removing the CVO from a set of cotisations: the user picks a year, an organisme, a
' species, a cotisation type and a département, loads the matching cotisations into a grid, ticks
' rows and runs ScinderCvo on each ticked one. Filter changes cascade. Year, organisme and species
' changes rebuild the type list through LoadTypeCotisation, while type, département and category
' changes only empty the grid through ResetDataSource. _Cotisations and dBindCotisations hold the
' loaded list together. Each change ends in CompteElements, whose override refreshes the counters,
' the action buttons and, through MajAffiche, the search button.
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Objets.DictionarySpecialized
Imports GallaTor
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Data
Imports GallaTor.Objets.Core
Imports GallaTor.Objets
Imports GallaTor.Objets.References
Imports GallaTor.Winforms.KryptonToolkit.Forms

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation

Public NotInheritable Class RetraitCvoCotisation
  Inherits BaseForm

#Region "Membres privés"

    ''' <summary>
    ''' Set by LoadCotisations and cleared by ResetDataSource, so the select-all and select-none
    ''' handlers do nothing until a new search has run.
    ''' </summary>
    Private _Cotisations As CotisationCollection

#End Region

#Region "Constructeurs"

  ' Constructeur de la classe.
  Public Sub New(ByVal service As IServiceProvider)
    MyBase.New(service)
    InitializeComponent()
  End Sub

#End Region

#Region "Initialisation du formulaire"

  Private Sub For_FormLoaded(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FormLoaded
    ' LoadTypeCotisation returns early while the year or the organisme has no value, so calling it
    ' here is harmless if they are not yet set.
    Me.LoadTypeCotisation()
  End Sub

  Private Sub For_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
    ' Chargement de la liste des années.
    Me.ctlAnnee.FillAnnees(2008)

    ' Chargement de la liste des espèces.
    Dim dic As CotisationEspeceDictionary = CotisationEspeceDictionary.NewInstance
    Dim items As RefDiversComboItemCollection = New RefDiversComboItemCollection()
    ' The dictionary values are wrapped in a RefFacturationDiversCollection so that each combo
    ' item is a RefFacturationDivers, which later code casts SelectedModel back to.
    For Each espece As RefFacturationDivers In RefFacturationDiversCollection.NewInstance(dic.Values)
      items.Add(espece)
    Next
    Me.cmbEspece.Initialize(items)
  End Sub

#End Region

#Region "gestion des évènements controles"

#Region "Dossier de recherche"

  Private Sub cmbEspece_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbEspece.ValueChanged
    ' The type list is queried per species ValRef, so a species change must rebuild it.
    Me.LoadTypeCotisation()
  End Sub

  Private Sub cmbTypeCotisation_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTypeCotisation.ValueChanged
    Dim TypeCotisation As TypeCotisation = DirectCast(Me.cmbTypeCotisation.SelectedModel, TypeCotisation)

    ' On n'autorise la sélection de dépat que s'il n'y a pas de type de cotisation sélectionné ou si le type de cotisation concerne un département spécifique.
    If TypeCotisation Is Nothing Then
      Me.ctlDepartement.InitializeFromZone(Departement.Aucun)
    Else
      Me.ctlDepartement.InitializeFromZone(TypeCotisation.DepartementSelectionEnum)
    End If

    ' Any loaded rows belong to the previous type, so the grid is emptied.
    Me.ResetDataSource()
  End Sub

  Private Sub dGridFactures_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dGridFactures.CurrentCellDirtyStateChanged
    ' Si on change l'état de la case à cocher, il faut répercuter le changement dans l'objet source.
    ' On valide la modification du contrôle dès que la sélection d'une ligne change.
    If TypeOf DirectCast(sender, GallaTor.Winforms.KryptonToolkit.Controls.DataGridView).CurrentCell Is DataGridViewCheckBoxCell Then
      ' Commits the checkbox edit at once instead of when the cell loses focus, so the bound
      ' Cotisation's Selected is already updated when CompteElements counts the selection.
      Me.dGridFactures.CommitEdit(DataGridViewDataErrorContexts.[Commit])

      Me.CompteElements()

      ' Mise à jour de l'affichage.
      Me.dBindCotisations.ResetCurrentItem()
    End If
  End Sub

  Private Sub dGridFactures_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles dGridFactures.CellFormatting
    ' Header cells are formatted with RowIndex -1, and they have no bound item.
    If e.RowIndex < 0 Then
      Exit Sub
    End If

    Dim Item As Objets.Cotisation = DirectCast(Me.dGridFactures.Rows(e.RowIndex).DataBoundItem, Objets.Cotisation)

    If Item Is Nothing Then
      Exit Sub
    End If

    Dim cell As DataGridViewCell = Me.dGridFactures.Rows(e.RowIndex).Cells(e.ColumnIndex)

    If Me.dGridFactures.Columns(e.ColumnIndex).Name = "col_Selected" Then
      ' La collonne de sélection est grisée et non modifiable lot la cvo a déjà été retirée car on ne peut pas supprimer 2x la cvo (sauf si on réintégre)
            ' Si la cotisation ne possède pas de cvo, on ne peut pas la sélectionner.
            If Not Item.HasCvo Or Item.HasCvoRetiree Then

        cell.ReadOnly = True
        e.CellStyle.BackColor = System.Drawing.Color.Gray
        e.CellStyle.SelectionBackColor = System.Drawing.Color.DarkSlateGray
      End If
    End If
  End Sub

  ' Fermeture du formulaire.
  Private Sub Btn_Fermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Fermer.Click
    Me.Close()
  End Sub

  Private Sub Btn_Rechercher_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Rechercher.Click
    Me.LoadCotisations()
  End Sub

#End Region

#Region "Menu contextuel des cases à cocher"

  ' Selection de tous les items.
  Private Sub MultiSelectCotisations_SelectAll(ByVal sender As Object, ByVal e As EventArgs) Handles MultiSelectCotisations.SelectAll
    If Me._Cotisations Is Nothing Then
      Exit Sub
    End If

    For Each c As Objets.Cotisation In Me._Cotisations
      ' Uses the same rule as the grid locking, so select-all ticks only rows with a CVO not yet
      ' removed and unticks every other row.
      c.Selected = c.HasCvo And Not c.HasCvoRetiree
    Next

        ' Rafraichissement et recalcul des totaux.
        Me.dGridFactures.Refresh()

        ' Refresh redraws the checkboxes and CompteElements recomputes the selected count and the
        ' removal button state.
        Me.CompteElements()

    End Sub

  ' Désélection de toutes les cases.
  Private Sub MultiSelectCotisations_SelectNone(ByVal sender As Object, ByVal e As EventArgs) Handles MultiSelectCotisations.SelectNone
    If Me._Cotisations Is Nothing Then
      Exit Sub
    End If

    Me._Cotisations.SelectNone()

    ' Rafraichissement et recalcul des totaux.
    Me.dGridFactures.Refresh()

    Me.CompteElements()
  End Sub

#End Region

  ' Réintègre la cvo retirée
  Private Sub Btn_ReintegrerCVO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_ReintegrerCVO.Click
  End Sub

  ' Retirer la CVO
  Private Sub Btn_RetirerCVO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_RetirerCVO.Click

    ' Only the OK answer runs the removal loop; the reload at the end of the method runs either
    ' way.
    If UserMessage.MessageQuestion(MessageQuestionType.warningOKCancel, _
             "Op�ration non r�versible !", _
             "Le transfert que vous allez effectuer est irr�versible. Etes-vous s�r de vouloir continuer ?") = GallaTor.UI.Core.UserMessageResponse.OK Then

      Me.CursorSetHourglass()
      Me.StatusSetInfo(FormIcons.Sablier, "Mise � jour des mises en facturation ...")
      ' The bar's maximum is the selected count, and cpt only advances on selected rows, so with 3
      ' selected rows it moves through 1, 2 and 3.
      Me.ProgressBarInitialize(Me._Cotisations.NombreTotalSelectionne)

      Dim cpt As Integer = 1
      For Each c As Objets.Cotisation In Me._Cotisations
        If c.Selected Then
          Me.ProgressBarSetValue(cpt)

          Me.StatusSetInfo(FormIcons.Processing, "Retrait de la C.V.O ... Cheptel {0}", c.NumeroTiers)
          ' Two checks are made. CanScinderCvo is tested first and its MotifRefusScinderCvo is
          ' shown on refusal, then ScinderCvo's Boolean result is checked. A failure leaves the
          ' row selected and the loop continues with the next row.
          If Not c.CanScinderCvo Then
            UserMessage.MessageCritical("Op�ration non effectu�e", _
                                    "Le statut de la cotisation du cheptel {0} ne permet pas le transfert de la C.V.O.\n\nMotif :\n\n{1}", _
                                    c.NumeroTiers, c.MotifRefusScinderCvo)
          ElseIf Not c.ScinderCvo() Then
            UserMessage.MessageCritical("Op�ration non effectu�e", _
                                    "Le transfert de la C.V.O n'a pas �t� effectu� correctement pour le cheptel {0}.", _
                                    c.NumeroTiers)
          Else
            ' Only a successful removal unticks the row.
            c.Selected = False
          End If

          cpt += 1
        End If
      Next

      Me.ResetAllStatusInfo()

      ' On force la recharche pour ne conserver que les cotisaitions sans cvo 
      ' ==> permet de eviter de selectionner deux fois. Mieux : on grise
      Me.dBindCotisations.ResetBindings(False)
    End If

    ' LoadCotisations reloads from the current filters and calls SelectNone, so rows left ticked
    ' after failures come back unticked.
    Me.LoadCotisations()
  End Sub

#Region "Property Viewer"

  ' Remise à zéro de l'affichage.
  Private Sub Ck_Categorie_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ckElevHCP.CheckedChanged, ckElevCPL.CheckedChanged, ckElevCPV.CheckedChanged, ckElevCPLV.CheckedChanged
    ' Check changes are ignored until the base form reports it is loaded.
    If MyBase.Loaded Then
      Me.ResetDataSource()
    End If
  End Sub

  Private Sub ctlAnnee_AnneeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ctlAnnee.AnneeChanged
    ' The year is one of the inputs of the type query.
    Me.LoadTypeCotisation()
  End Sub

  Private Sub ctlOrganisme_OrganismeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ctlOrganisme.OrganismeChanged
    Me.LoadTypeCotisation()
  End Sub

  Private Sub ctlDepartement_DepartementChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ctlDepartement.DepartementChanged
    ' A département is not part of the type query, so only the results are invalidated.
    Me.ResetDataSource()
  End Sub

#End Region

#End Region

#Region "Méthode"

  ' Remise à zéro de l'affichage.
  Private Sub ResetDataSource()
    Me._Cotisations = Nothing
    ' Binding to the Cotisation type rather than a list keeps the grid's columns with no rows, and
    ' dBindCotisations.Count becomes 0 for CompteElements.
    Me.dBindCotisations.DataSource = GetType(Lordaren.Facturation.Objets.Cotisation)
    Me.CompteElements()
  End Sub

  Private Sub MajAffiche()
    Dim Espece As RefFacturationDivers = DirectCast(Me.cmbEspece.SelectedModel, RefFacturationDivers)
    Dim TypeCotisation As TypeCotisation = DirectCast(Me.cmbTypeCotisation.SelectedModel, TypeCotisation)

    ' For species "BO" the category panel is shown, and search needs at least one of the four
    ' categories plus a type; for example BO with no category ticked keeps search disabled. Other
    ' species need only a type.
    If (Espece IsNot Nothing AndAlso Espece.ValRef = "BO") Then
      Me.panCategorieBovin.Visible = True
      Me.Btn_Rechercher.Enabled = (Me.ckElevHCP.Checked Or Me.ckElevCPL.Checked Or Me.ckElevCPV.Checked Or Me.ckElevCPLV.Checked) _
                                    AndAlso TypeCotisation IsNot Nothing
    Else
      Me.panCategorieBovin.Visible = False
      Me.Btn_Rechercher.Enabled = TypeCotisation IsNot Nothing
    End If
  End Sub

#Region "Chargement des objets métier"

  ' Chargement des objets métier Cotisation.
  Private Sub LoadTypeCotisation()
    ' Exits without clearing cmbTypeCotisation, so the previous type list stays until both values
    ' exist.
    If Me.ctlAnnee.Annee Is Nothing OrElse Me.ctlOrganisme.Organisme Is Nothing Then
      Exit Sub
    End If

    Dim refEspece As RefFacturationDivers = TryCast(Me.cmbEspece.SelectedModel, RefFacturationDivers)

    If refEspece IsNot Nothing Then
      Dim items As New IntegerComboItemCollection()

      ' Chargement de la liste des types de cotisation.
      For Each t As Objets.TypeCotisation In Objets.TypeCotisationCollection.Load(refEspece.ValRef, Me.ctlAnnee.Annee.ToOldAnnee(), Me.ctlOrganisme.Organisme)
        items.Add(t.IdTypeCotisation, t.Libelle, t)
      Next

      ' items is never Nothing at this point, so only the Count test decides whether the combo is
      ' filled.
      If items IsNot Nothing AndAlso items.Count > 0 Then
        Me.cmbTypeCotisation.Initialize(items)
        Me.CompteElements()
        Exit Sub
      End If
    End If

    ' Reached when no species is selected or the query returned no type.
    Me.cmbTypeCotisation.Clear()
    Me.CompteElements()
  End Sub

  Private Sub LoadCotisations()

    Dim tc As TypeCotisation = DirectCast(Me.cmbTypeCotisation.SelectedModel, TypeCotisation)
    ' The campagne comes from the selected type; the four TriState values are fixed filters,
    ' followed by the four category flags and the form's handler as a callback.
    Me._Cotisations = CotisationCollection.Load(tc.Campagne, _
                                      tc, _
                                      Me.ctlDepartement.Departement, _
                                      TriState.False, _
                                      TriState.DontCare, _
                                      TriState.NotDefinedYet, _
                                      TriState.False, _
                                      Me.ckElevHCP.Checked, _
                                      Me.ckElevCPL.Checked, _
                                      Me.ckElevCPV.Checked, _
                                      Me.ckElevCPLV.Checked, _
                                      AddressOf Me.HandleBaseFormEvents)

    If Me._Cotisations Is Nothing Then
      Me.dBindCotisations.DataSource = GetType(Lordaren.Facturation.Objets.Cotisation)
    Else
      ' Every loaded cotisation starts unselected, so the removal button stays disabled until a
      ' row is ticked.
      Me._Cotisations.SelectNone()
      Me.dBindCotisations.DataSource = Me._Cotisations
    End If

    Me.CompteElements()

  End Sub

#End Region

#End Region

#Region "Génération de la liste des messages"

  Protected Overrides Sub OnCompteElements(ByVal e As EventArgs)
    MyBase.OnCompteElements(e)

    ' An empty binding shows zero counts and disables both action buttons.
    If Me.dBindCotisations.Count = 0 Then
      Me.StatusSetInfo(FormIcons.Information, _
                            "Nb cotisations : {0}  -  Nb cotisations s�lect. : {1}", _
                            0, _
                            0)
      Me.Btn_ReintegrerCVO.Enabled = False
      Me.Btn_RetirerCVO.Enabled = False
    Else
      ' This local hides the field and reads the bound list, which after LoadCotisations is the
      ' same collection.
      Dim _Cotisations As CotisationCollection = DirectCast(Me.dBindCotisations.List, CotisationCollection)


      Me.StatusSetInfo(FormIcons.Information, _
                            "Nb cotisations : {0}  -  Nb cotisations s�lect. : {1}", _
                            _Cotisations.Count, _
                            _Cotisations.NombreTotalSelectionne)

      ' Removal is enabled only when at least one row is selected; reinstatement is kept disabled
      ' here.
      Me.Btn_RetirerCVO.Enabled = _Cotisations.NombreTotalSelectionne > 0
      Me.Btn_ReintegrerCVO.Enabled = False

    End If

    ' Lets the multi-select menu know how many rows it acts on.
    Me.MultiSelectCotisations.LinkedElementsCount = Me.dBindCotisations.Count

    ' Called last so the search button state follows every recount.
    Me.MajAffiche()
    End Sub

  Protected Overrides Sub BeginExecQueryAction(ByVal e As BeginExecQueryEventArgs)
    MyBase.BeginExecQueryAction(e)
    ' Status text shown when the base form starts the query phase.
    Me.StatusSetInfo(FormIcons.Loupe, "Recherche des cotisations ...")
  End Sub

  Protected Overrides Sub BeginLoadDataAction(ByVal e As BeginLoadDataEventArgs)
    MyBase.BeginLoadDataAction(e)
    ' Status text shown when the base form starts loading the returned data.
    Me.StatusSetInfo(FormIcons.Import, "Chargement des cotisations ...")
  End Sub

#End Region

End Class

End Namespace
