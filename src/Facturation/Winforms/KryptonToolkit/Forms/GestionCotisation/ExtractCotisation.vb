' Lets a user extract annual contributions (cotisations) for a chosen year, organisation, species
' and contribution type, then review, view and delete the extracted records. Changing the year,
' organisation or species rebuilds the type list through LoadTypeCotisation. That in turn
' refreshes the department combo (LoadCombo) and reloads the grid from the database
' (LoadCotisationsExtraites). Both extraction buttons run a CotisationAnnuelleExtractor and then
' reload the grid rather than showing the extractor's result. OnCompteElements recomputes the
' counts and button states after each reload or selection change.
Imports GallaTor.Legacy.Core
Imports Lordaren.Elevage.Objets.Arsoe
Imports Lordaren.Facturation.Objets
Imports GallaTor.Core.Specialized
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Objets.References
Imports Lordaren.Facturation.Process.Extractions
Imports GallaTor.Winforms.Core
Imports GallaTor.Legacy.SqlServer
Imports GallaTor.Objets.Core
Imports GallaTor.Data
Imports GallaTor.Extensions

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
''' <summary>
''' Modal-capable form built on the toolkit BaseForm; it relies on the base Loaded flag and
''' status/progress helpers for its refresh logic.
''' </summary>
Public NotInheritable Class ExtractCotisation
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    ''' <summary>
    ''' Collection bound to the grid; replaced on every reload and Nothing until the first
    ''' successful load, so handlers check it or rely on the grid count before using it.
    ''' </summary>
    Private _CotExtraites As CotisationCollection
    ''' <summary>
    ''' True while LoadTypeCotisation repopulates the type combo, so the combo's ValueChanged
    ''' handler does not reload the department list and grid a second time.
    ''' </summary>
    Private _BypassTypeCotisationChangedEvent As Boolean


    Public Sub New(ByVal services As IServiceProvider)
        MyBase.New(services)
        'Création du composant.
        InitializeComponent()

        ' Clears the cheptel entry control once the designer has built it, so the single-cheptel
        ' extraction starts with no herd selected.
        ctlSaisieCheptel.Reset()
    End Sub


    ''' <summary>
    ''' Type loading waits for FormLoaded because LoadCotisationsExtraites only fills the grid once
    ''' the base Loaded flag is set.
    ''' </summary>
    Private Sub For_FormLoaded(sender As Object, e As EventArgs) Handles Me.FormLoaded
        LoadTypeCotisation()
    End Sub
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Year selector starts at 2004.
        ctlAnnee.FillAnnees(2004)

        ' Species combo is filled from the contribution species dictionary; selecting one triggers
        ' LoadTypeCotisation through cmbEspece_ValueChanged.
        Dim _EspDic As DictionarySpecialized.CotisationEspeceDictionary = DictionarySpecialized.CotisationEspeceDictionary.NewInstance
        Dim _EspComboItem As New RefDiversComboItemCollection
        For Each _Esp As Objets.RefFacturationDivers In Objets.RefFacturationDiversCollection.NewInstance(_EspDic.Values)
            _EspComboItem.Add(_Esp)
        Next
        cmbEspece.Initialize(_EspComboItem)
    End Sub
#Region "Modif Form "

    Private Sub dGrid_Commandes_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dGrid_Cotisations.DoubleClick
        VisuCotisation()
    End Sub

    Private Sub dGrid_Cotisations_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dGrid_Cotisations.CurrentCellDirtyStateChanged
        ' A checkbox edit is committed at once, so the row's Selected flag changes immediately
        ' instead of when the cell loses focus; the counts and delete button then reflect the
        ' click.
        If TypeOf CType(sender, GallaTor.Winforms.KryptonToolkit.Controls.DataGridView).CurrentCell Is DataGridViewCheckBoxCell Then
            dGrid_Cotisations.CommitEdit(DataGridViewDataErrorContexts.Commit)
            CompteElements()
            dBindCotisations.ResetCurrentItem()
        End If
    End Sub

    Private Sub Btn_Fermer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFermer.Click
        Me.Close()
    End Sub

    Private Sub btnVisualiser_Click(sender As Object, e As EventArgs) Handles btnVisualiser.Click
        VisuCotisation()
    End Sub

    Private Sub Btn_Extract_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExtract.Click
        ' Nothing happens when no contribution type is selected.
        Dim _TypeCotisationSelected As Objets.TypeCotisation = TryCast(cmbTypeCotisation.SelectedModel, Objets.TypeCotisation)
        If _TypeCotisationSelected IsNot Nothing Then
            Dim _DepartementSelection As Objets.RefFacturationDivers = cmbDepartement.SelectedModel
            ' An empty department label is passed when no department is chosen in the combo.
            Dim _LibDepartementSelection As String = String.Empty
            If _DepartementSelection IsNot Nothing Then
                _LibDepartementSelection = _DepartementSelection.ValRef
            End If

            Dim _Resultat As Objets.CotisationCollection = Nothing
            Using _Extractor As New CotisationAnnuelleExtractor
                ' The extractor's events are routed to the form's status and progress display only
                ' for the duration of the extraction.
                ConnectBaseFormEvents(_Extractor)
                _Resultat = _Extractor.ExtraireCotisations(_TypeCotisationSelected,
                                                           _LibDepartementSelection,
                                                           CInt(txtNumMaxEleveur.Value),
                                                           Ck_ElevHCP.Checked,
                                                           Ck_ElevCPL.Checked,
                                                           Ck_ElevCPV.Checked,
                                                           Ck_ElevCPLV.Checked)
                DisconnectBaseFormEvents(_Extractor)
            End Using

            ' The returned collection is used only as a success signal; the grid is reloaded from
            ' the database so it shows the stored records for the current type.
            If _Resultat IsNot Nothing Then
                LoadCotisationsExtraites()
            End If
        End If
    End Sub

    Private Sub btnExtractCheptel_Click(sender As Object, e As EventArgs) Handles btnExtractCheptel.Click
        Dim _TypeCotisationSelected As Objets.TypeCotisation = TryCast(cmbTypeCotisation.SelectedModel, Objets.TypeCotisation)
        If _TypeCotisationSelected IsNot Nothing Then
            Dim _Resultat As Objets.CotisationCollection = Nothing
            Using _Extractor As New CotisationAnnuelleExtractor
                ConnectBaseFormEvents(_Extractor)
                ' Extracts for the single cheptel held in the entry control; the duplicate
                ' checkbox is passed through as the third argument.
                _Resultat = _Extractor.ExtraireCotisations(_TypeCotisationSelected, CType(ctlSaisieCheptel.Tiers, Cheptel), ckAllowDoublon.Checked)
                DisconnectBaseFormEvents(_Extractor)
            End Using

            If _Resultat IsNot Nothing Then
                LoadCotisationsExtraites()
            End If
        End If
    End Sub
    Private Sub MultiSelectCheptels_SelectAll(sender As Object, e As EventArgs) Handles MultiSelectCheptels.SelectAll
        ' Selection flags are changed directly on the collection, so the grid is repainted and the
        ' counts recomputed afterwards.
        _CotExtraites.SelectAll()
        dGrid_Cotisations.Refresh()
        CompteElements()
    End Sub
    Private Sub MultiSelectCheptels_SelectNone(sender As Object, e As EventArgs) Handles MultiSelectCheptels.SelectNone
        _CotExtraites.SelectNone()
        dGrid_Cotisations.Refresh()
        CompteElements()
    End Sub

    Private Sub Btn_Supprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        If _CotExtraites IsNot Nothing Then
            ' Deletion proceeds for any answer other than Non.
            If UserMessage.MessageQuestion(MessageQuestionType.OuiNon, "Demande de confirmation",
                                           "Vous �tes sur le point de supprimer toutes les cotisations s�lectionn�es." & Environment.NewLine &
                                           "Voulez-vous r�ellement supprimer ces cotisations ?") <> UserMessageResponse.Non Then

                CursorSetHourglass()
                StatusSetInfo(FormIcons.Sablier, "Suppression des cotisations ...")
                ' The upper bound is fixed when the loop starts, but the list shrinks on each
                ' removal, so the guard below ends the loop once the index passes the current
                ' count.
                For _i As Integer = 0 To _CotExtraites.Count - 1
                    If _i > _CotExtraites.Count - 1 Then
                        Exit For
                    End If
                    ProgressBarSetValue(_i)
                    StatusSetInfo(FormIcons.Processing, "Suppression des cotisations ... Cheptel {0}", _CotExtraites(_i).NumeroTiers)
                    ' Only selected rows whose contribution is not yet validated are deleted;
                    ' every other row it reaches has its selection cleared.
                    If _CotExtraites(_i).Selected And (Not _CotExtraites(_i).CotisationValidee) Then
                        _CotExtraites(_i).Delete()
                        If _CotExtraites(_i).SaveToDatabase Then
                            _CotExtraites.RemoveAt(_i)
                            ' After a removal the index is reset so that Next brings it to 0 and
                            ' the scan restarts. Example: with 3 rows and only row 1 deletable,
                            ' row 0 is unselected, row 1 is removed, the scan restarts at 0,
                            ' handles the two remaining rows and exits at index 2 because the
                            ' count is now 2.
                            _i = -1
                        End If
                    Else
                        _CotExtraites(_i).Selected = False
                    End If
                Next
                ResetAllStatusInfo()

                ' Reload from the database so the grid matches what was saved.
                LoadCotisationsExtraites()

            End If
        End If
    End Sub

    Private Sub Ck_Categorie_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Ck_ElevCPLV.CheckedChanged, Ck_ElevCPV.CheckedChanged, Ck_ElevCPL.CheckedChanged, Ck_ElevHCP.CheckedChanged
        ' The Loaded guard keeps checkbox changes made during form initialisation from updating
        ' the buttons.
        If Loaded Then
            MajAffiche()
        End If
    End Sub

    Private Sub cmbEspece_ValueChanged(sender As Object, e As EventArgs) Handles cmbEspece.ValueChanged
        LoadTypeCotisation()
    End Sub

    Private Sub cmbTypeCotisation_ValueChanged(sender As Object, e As EventArgs) Handles cmbTypeCotisation.ValueChanged
        ' Skipped while LoadTypeCotisation fills the combo, because that method already reloads
        ' the departments and the grid itself.
        If Not _BypassTypeCotisationChangedEvent Then
            LoadCombo()
            LoadCotisationsExtraites()
        End If
    End Sub

    Private Sub ctlAnnee_AnneeChanged(sender As Object, e As EventArgs) Handles ctlAnnee.AnneeChanged
        LoadTypeCotisation()
    End Sub
    Private Sub ctlOrganisme_OrganismeChanged(sender As Object, e As EventArgs) Handles ctlOrganisme.OrganismeChanged
        LoadTypeCotisation()
    End Sub

#End Region
#Region "Gestion Actions "

    ''' <summary>
    ''' Receives updates raised by the MajCotisation dialog while it is open.
    ''' </summary>
    Private Sub CotisationUpdated(sender As Object, e As Objets.CotisationUpdatedEventArgs)
        If _CotExtraites IsNot Nothing Then
            If e.CurrentCotisation IsNot Nothing Then
                Dim _Index As Integer = _CotExtraites.FindObjectIndexByGuid(e.CurrentCotisation.ObjectId)
                Select Case e.Action
                    ' Consultation changes nothing in the list, but still falls through to the
                    ' selection reset and recount below.
                    Case ActionRealiseSurObjet.Consultation
                    Case ActionRealiseSurObjet.Modification
                        ' A modified contribution that is not in the current list is ignored, and
                        ' the selection is left as it was.
                        If _Index = -1 Then
                            Exit Sub
                        End If
                        ' The edited instance replaces the one at the same index, keeping the
                        ' grid's row in place.
                        _CotExtraites(_Index) = e.CurrentCotisation
                End Select
                ' Any handled update clears all selections, so a later delete cannot act on rows
                ' chosen before the dialog was opened.
                _CotExtraites.SelectNone()
                CompteElements()
            End If
        End If
    End Sub
#End Region
#Region "Charge Listes "
    Private Sub MajAffiche()
        Dim _RefFacturation As Objets.RefFacturationDivers = cmbEspece.SelectedModel
        Dim _TypeCotisationCourant As Objets.TypeCotisation = cmbTypeCotisation.SelectedModel
        ' Bovine species ("BO") show the category panel, and extraction then needs at least one
        ' category checked as well as a type.
        If _RefFacturation IsNot Nothing AndAlso _RefFacturation.ValRef = "BO" Then
            panCategorieBovin.Visible = True
            btnExtract.Enabled = (Ck_ElevHCP.Checked Or Ck_ElevCPL.Checked Or Ck_ElevCPV.Checked Or Ck_ElevCPLV.Checked) AndAlso _TypeCotisationCourant IsNot Nothing
        Else
            panCategorieBovin.Visible = False
            btnExtract.Enabled = _TypeCotisationCourant IsNot Nothing
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the department combo from the selected type's department-selection code; with no
    ''' type selected the combo is given an empty list.
    ''' </summary>
    Public Sub LoadCombo()

        Dim _TypeCotisationSelected As Objets.TypeCotisation = cmbTypeCotisation.SelectedModel

        Dim _DeptSelectArray As Objets.RefFacturationDiversCollection = Objets.RefFacturationDiversCollection.NewInstance
        Dim _DeptDico As DictionarySpecialized.CotisationDeptSelectionDictionary = DictionarySpecialized.CotisationDeptSelectionDictionary.NewInstance

        If _TypeCotisationSelected IsNot Nothing Then

            Select Case _TypeCotisationSelected.CodeDepartementSelection
                ' Code "AL" expands to three entries, "AL", "67" and "68"; any other code yields
                ' the single entry stored under that code.
                Case "AL"
                    _DeptSelectArray.Add(_DeptDico("AL"))
                    _DeptSelectArray.Add(_DeptDico("67"))
                    _DeptSelectArray.Add(_DeptDico("68"))
                Case Else
                    _DeptSelectArray.Add(_DeptDico.Item(_TypeCotisationSelected.CodeDepartementSelection))
            End Select
        End If

        Dim _DeptComboItem As New RefDiversComboItemCollection
        For Each _Dept As Objets.RefFacturationDivers In _DeptSelectArray
            _DeptComboItem.Add(_Dept)
        Next
        cmbDepartement.Initialize(_DeptComboItem)
    End Sub

    Private Sub LoadTypeCotisation()
        _BypassTypeCotisationChangedEvent = True
        ' Types are only loaded when a year, an organisation and a species are all chosen.
        If ctlAnnee.Annee IsNot Nothing AndAlso ctlOrganisme.Organisme IsNot Nothing Then
            Dim _EspeceSelectionnee As Objets.RefFacturationDivers = TryCast(cmbEspece.SelectedModel, Objets.RefFacturationDivers)
            If _EspeceSelectionnee IsNot Nothing Then
                Dim _TypeCotisationComboItem As New IntegerComboItemCollection
                For Each _TypeCotisation As Objets.TypeCotisation In Objets.TypeCotisationCollection.Load(_EspeceSelectionnee.ValRef, ctlAnnee.Annee.ToOldAnnee, ctlOrganisme.Organisme)
                    _TypeCotisationComboItem.Add(_TypeCotisation.IdTypeCotisation, _TypeCotisation.Libelle, _TypeCotisation)
                Next
                ' Count is used as a Boolean here, so any non-zero number of types counts as true.
                If _TypeCotisationComboItem IsNot Nothing AndAlso _TypeCotisationComboItem.Count Then
                    cmbTypeCotisation.Initialize(_TypeCotisationComboItem)
                    ' The combo is initialised before the grid is reloaded, because
                    ' LoadCotisationsExtraites reads the type selected in the combo.
                    CompteElements()
                    LoadCotisationsExtraites()
                    LoadCombo()
                    ' Both exit paths clear the bypass flag, so later user changes to the type
                    ' reach the ValueChanged handler again.
                    _BypassTypeCotisationChangedEvent = False
                    Exit Sub
                End If
            End If
        End If
        ' With no types available, the combo is cleared, which empties the grid and the department
        ' list through the calls below.
        cmbTypeCotisation.Clear()
        LoadCotisationsExtraites()
        LoadCombo()
        _BypassTypeCotisationChangedEvent = False
    End Sub

    Private Sub LoadCotisationsExtraites()

        ' Loading needs the form to be loaded, plus a year, an organisation and a type; otherwise
        ' the grid is emptied.
        If Loaded AndAlso ctlAnnee.Annee IsNot Nothing AndAlso ctlOrganisme.Organisme IsNot Nothing Then

            Dim _TypeCotisationCourant As Objets.TypeCotisation = TryCast(cmbTypeCotisation.SelectedModel, Objets.TypeCotisation)

            If _TypeCotisationCourant IsNot Nothing Then

                txtLibelleZone.Text = _TypeCotisationCourant.LibelleDepartementSelection

                ' Loads the stored contributions for the year and type with fixed filters;
                ' HandleBaseFormEvents routes the load's query and load phases to the overrides at
                ' the end of the form.
                _CotExtraites = CotisationCollection.Load(ctlAnnee.Annee.ToOldAnnee,
                                                          _TypeCotisationCourant,
                                                          Departement.aucun,
                                                          TriState.UseDefault,
                                                          TriState.False,
                                                          TriState.UseDefault,
                                                          TriState.UseDefault,
                                                          True,
                                                          True,
                                                          True,
                                                          True,
                                                          AddressOf HandleBaseFormEvents)
                If _CotExtraites Is Nothing Then
                    ' Binding to a type shows an empty grid instead of leaving stale rows.
                    dBindCotisations.DataSource = GetType(Objets.Facture)
                Else
                    ' Freshly loaded rows start unselected.
                    _CotExtraites.SelectNone()
                    ' The delete loop already calls Delete and SaveToDatabase before RemoveAt, so
                    ' deleting on list removal is switched off here.
                    _CotExtraites.DeleteOnListRemove = False
                    ' The position is reset before the new list is attached, so the current row
                    ' starts at the top.
                    dBindCotisations.Position = 0
                    dBindCotisations.DataSource = _CotExtraites
                End If
                CompteElements()
                Exit Sub
            End If
        End If
        txtLibelleZone.Text = String.Empty
        dBindCotisations.DataSource = GetType(Objets.Facture)
        CompteElements()

    End Sub
#End Region
#Region " Override Methods "
    Protected Overrides Sub OnCompteElements(e As EventArgs)
        MyBase.OnCompteElements(e)

        ' Viewing needs a current row.
        btnVisualiser.Enabled = dBindCotisations.Current IsNot Nothing

        ' When the grid is empty, zeros are shown directly instead of reading _CotExtraites, and
        ' nothing is left to delete.
        If dBindCotisations.Count = 0 Then
            btnSupprimer.Enabled = False
            StatusSetInfo(FormIcons.Information, "Nb cotisations : {0}  -  Nb cotisations s�lect. : {1}", 0, 0)
        Else
            ' The grid count is non-zero here, so _CotExtraites holds the bound collection.
            StatusSetInfo(FormIcons.Information, "Nb cotisations : {0}  -  Nb cotisations s�lect. : {1}", _CotExtraites.Count, _CotExtraites.NombreTotalSelectionne)
            btnSupprimer.Enabled = _CotExtraites.NombreTotalSelectionne > 0
        End If

        ' The multi-select control is told how many rows exist so it can drive SelectAll and
        ' SelectNone.
        MultiSelectCheptels.LinkedElementsCount = dBindCotisations.Count
        hgrCotisations.ValuesPrimary.Description = "Nb : {0}".ToFormatInvariant(dBindCotisations.Count)

        ' Recount is followed by a refresh of the extract button and category panel, so every
        ' reload and selection change keeps them consistent.
        MajAffiche()

    End Sub

    ''' <summary>
    ''' Visualisation de la cotisation sélectionnée dans la liste.
    ''' </summary>
    Private Sub VisuCotisation()
        ' Works on the grid's current row; nothing happens if the grid is empty.
        Dim _EditCotisation As Cotisation = dBindCotisations.Current
        If _EditCotisation IsNot Nothing Then
            Using _MajCotisForm As New MajCotisation(Me.Services)
                ' The handler is attached only while the modal dialog is open and detached before
                ' the dialog is disposed.
                AddHandler _MajCotisForm.CotisationUpdated, AddressOf CotisationUpdated
                _MajCotisForm.Init(_EditCotisation)
                _MajCotisForm.ShowDialog(InitialFormPosition.CenteredToParent, Me)
                RemoveHandler _MajCotisForm.CotisationUpdated, AddressOf CotisationUpdated
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Shown while a load routed through HandleBaseFormEvents queries the database.
    ''' </summary>
    Protected Overrides Sub BeginExecQueryAction(e As BeginExecQueryEventArgs)
        MyBase.BeginExecQueryAction(e)
        StatusSetInfo(FormIcons.Loupe, "Recherche des cotisations extraites ...")
    End Sub

    ''' <summary>
    ''' Shown while the queried rows are loaded into the collection.
    ''' </summary>
    Protected Overrides Sub BeginLoadDataAction(e As BeginLoadDataEventArgs)
        MyBase.BeginLoadDataAction(e)
        StatusSetInfo(FormIcons.Import, "Chargement des cotisations extraites ...")
    End Sub


#End Region

End Class
End Namespace
