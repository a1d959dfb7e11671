' Drives a window that composes a transfer slip (BordereauTransDetteAtm) by moving contributions
' between an "available" list and a "attached" list. Init fills the filter combos and grids while
' loading is suspended, then Me_FormLoaded loads both lists and opens a database transaction whose
' identifier is kept in _TransUid. The year and species combos rebuild the contribution-type
' combo, and each filter change reloads only the available list. Every add or remove first asks
' the slip through MajElement and only touches the two local collections when it succeeds. Saving
' commits the transaction and cancelling rolls it back.
#Region " Imports "

Imports System.ComponentModel
Imports GallaTor.Data
Imports GallaTor.Extensions
Imports GallaTor.Objets
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports GallaTor.Winforms.KryptonToolkit.Forms
Imports Lordaren.Core.Data
Imports Lordaren.Data
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Objets.DictionarySpecialized
Imports Lordaren.InterServices.Objets

#End Region
 
#Region " Namespace "

Namespace Facturation.Winforms.KryptonToolkit.Forms.Compta

    ''' <summary>Fiche de détail d'un bordereau de reversement de la CVO</summary>
    <System.CodeDom.Compiler.GeneratedCode("WinformsGenerator", "1.0.0.0")>
    Public NotInheritable Class DetailBodereauTransDetteAtm
        Inherits BaseForm

#Region " Private vars "

        'Donnees source

        Private _ElementsDispo As BilanCvoCotisationCollection
        ''' <summary>
        ''' Contributions attached to the slip; rebuilt from _Bord.Cotisations only on a full load,
        ''' then kept in step by the add and remove methods.
        ''' </summary>
        Private _ElementsSelect As BilanCvoCotisationCollection
        ''' <summary>
        ''' Owns the transaction opened on load; disposed in AdditionnalDispose.
        ''' </summary>
        Private _DbWorker As NewLordarenDataWorker
        Private _Bord As BordereauTransDetteAtm
        ''' <summary>
        ''' True while LoadTypeCotisation rebuilds the type combo, so that the combo's ValueChanged
        ''' handler does not start its own reload.
        ''' </summary>
        Private _BypassTypeCotisationChangedEvent As Boolean
        ''' <summary>
        ''' True from Init until the form is loaded, so that LoadElements returns at once while the
        ''' combos are still being filled.
        ''' </summary>
        Private _BSuspendDataLoading As Boolean
        ''' <summary>
        ''' Set by save and cancel so that FormClosing lets the window close without asking the user
        ''' again.
        ''' </summary>
        Private _BAllowClosing As Boolean

        ''' <summary>
        ''' Transaction started in Me_FormLoaded, reset to Guid.Empty once it is committed or rolled
        ''' back.
        ''' </summary>
        Private _TransUid As Guid
        ''' <summary>
        ''' Guards AdditionnalDispose so that its work runs once.
        ''' </summary>
        Private _Disposed As Boolean

#End Region

#Region " Constructors "

        ''' <summary>Crée une nouvelle instance de la fenêtre</summary>
        ''' <param name="service">IoC container</param>
        Public Sub New(ByVal service As IServiceProvider)
            ' The service provider is passed to BaseForm before the designer controls are built.
            MyBase.New(service)

            _Disposed = False

            InitializeComponent()
        End Sub

        ''' <summary>Initialise le formulaire avec les valeurs souhaitées</summary>
        ''' <param name="bord">Boredreau à afficher</param>
        Public Sub Init(bord As BordereauTransDetteAtm)
            ' Argument non facultatif
            If bord Is Nothing Then Throw New ArgumentNullException("bord")

            ' Loading stays off until Me_FormLoaded, so combo initialisation below cannot trigger
            ' a load early.
            _BSuspendDataLoading = True
            _BAllowClosing = False
            _DbWorker = NewInterServicesDataWorker.NewInstance
            _Bord = bord

            ' Offers the years from 2009 up to the slip's accounting year.
            Me.cmbCampagne.FillAnnees(2009, _Bord.AnneeComptable.AnneeNumber)

            ' Species come from the contribution species dictionary and are sorted by LibRef for
            ' display.
            Dim listeEspeces As RefFacturationDiversCollection = RefFacturationDiversCollection.NewInstance(CotisationEspeceDictionary.NewInstance.Values)
            Dim especes As New RefDiversComboItemCollection

            For Each esp As RefFacturationDivers In listeEspeces.OrderBy(Function(e) e.LibRef)
                especes.Add(esp)
            Next

            Me.cmbEspece.Initialize(especes)

            Dim cAvecTitre As New TriStateComboItemCollection
            ' Null shows every contribution, False only those without a title, True only those
            ' with one.
            cAvecTitre.Fill(TriState.Null, "Tous", TriState.False, "Non", TriState.True, "Oui")

            Me.cmbAvecTitre.Initialize(cAvecTitre)

            ' Both grids get the same column layout, so a contribution looks identical on either
            ' side.
            Me.CreateColums(Me.dGrid_ElementsDispo)
            Me.CreateColums(Me.dGrid_ElementsRattachees)

            ' Binding to the type first gives the binding source its property schema before the
            ' slip instance is attached.
            Me.dBindBordereauATM.DataSource = GetType(BordereauTransDetteAtm)
            If _Bord IsNot Nothing Then Me.dBindBordereauATM.DataSource = _Bord
        End Sub

#End Region

#Region " Form Events "

        ''' <summary>
        ''' Runs once the form is shown, which is the point where data loading is allowed.
        ''' </summary>
        Private Sub Me_FormLoaded(sender As Object, e As EventArgs) Handles MyBase.FormLoaded
            Me.CursorSetDefaut()
            _BSuspendDataLoading = False

            ' A full load (False) fills both the available and the attached lists.
            Me.LoadElements(False)
            ' The transaction starts only after the initial load, and every later change stays
            ' pending until it is committed or rolled back.
            _TransUid = _DbWorker.BeginTransaction
        End Sub

        ''' <summary>
        ''' A validated slip, or a close already allowed by save or cancel, skips the question.
        ''' Otherwise the user confirms, which rolls back the transaction, or declines, which
        ''' cancels the close.
        ''' </summary>
        Private Sub Me_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
            If Not _BAllowClosing And Not _Bord.HasValidation Then
                If Me.ExitWithoutSaving Then
                    _DbWorker.RollbackTransaction(_TransUid)
                    _TransUid = Guid.Empty
                Else
                    e.Cancel = True
                End If
            End If
        End Sub

        'Boutons des f-cteurs de d'ajou/retrait
        Private Sub Btn_AjouterLot_Click(sender As Object, e As EventArgs) Handles Btn_AjouterLot.Click
            ' The add and remove buttons and the grid double-clicks share the same methods.
            Me.AjouterElement()
        End Sub

        Private Sub Btn_RetirerLot_Click(sender As Object, e As EventArgs) Handles Btn_RetirerLot.Click
            Me.RetirerElement()
        End Sub

        Private Sub btnAjouterTout_Click(sender As Object, e As EventArgs) Handles btnAjouterTout.Click
            Me.AjouterTout()
        End Sub

        Private Sub btnRetirerTout_Click(sender As Object, e As EventArgs) Handles btnRetirerTout.Click
            Me.RetirerTout()
        End Sub

        ''' <summary>
        ''' Rolls back only after confirmation, then sets _BAllowClosing so that FormClosing does
        ''' not ask a second time.
        ''' </summary>
        Private Sub Btn_Annuler_Click(sender As Object, e As EventArgs) Handles Btn_Annuler.Click
            If Me.ExitWithoutSaving Then
                _DbWorker.RollbackTransaction(_TransUid)
                _TransUid = Guid.Empty
                _BAllowClosing = True
                Me.Close()
            End If
        End Sub

        ''' <summary>
        ''' Commits every pending change made since the form loaded, then closes without the exit
        ''' question.
        ''' </summary>
        Private Sub Btn_Enregistrer_Click(sender As Object, e As EventArgs) Handles Btn_Enregistrer.Click
            Me.CursorSetHourglass()
            _DbWorker.CommitTransaction(_TransUid)
            _TransUid = Guid.Empty
            _BAllowClosing = True
            Me.CursorSetDefaut()

            If (_BAllowClosing) Then Me.Close()
        End Sub

        'Evennements sur la composition du bordereau (FRV)
        Private Sub dGrid_ElementsDispo_DoubleClick(sender As Object, e As EventArgs) Handles dGrid_ElementsDispo.DoubleClick
            Me.AjouterElement()
        End Sub

        Private Sub dGrid_ElementsRattachees_DoubleClick(sender As Object, e As EventArgs) Handles dGrid_ElementsRattachees.DoubleClick
            Me.RetirerElement()
        End Sub

        ''' <summary>
        ''' Display-time formatting errors in either grid are cancelled. Errors in other contexts
        ''' keep their default handling.
        ''' </summary>
        Private Sub dGrid_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dGrid_ElementsDispo.DataError,
                                                                                                  dGrid_ElementsRattachees.DataError
            Select Case e.Context
                Case DataGridViewDataErrorContexts.Display
                    ' Cancel error
                    e.Cancel = True
            End Select
        End Sub

#End Region

#Region " Private functions "

        ''' <summary>Affiche la question pour sortir sans sauvegarde de paramètrage</summary>
        ''' <returns>Marqueur de succès</returns>
        ''' <remarks>La méthode utilise un dialogue avec l'utilisateur, il faut donc gérer l'aspect "busy" de l'application avant de l'appeler</remarks>
        Private Shared Function ExitWithoutSaving() As Boolean
            ' Only an explicit Yes returns True; any other response keeps the window open.
            Select Case UserMessage.MessageQuestion(MessageQuestionType.YesNo, _
                                         "Quitter sans sauvegarder les modifications ?", _
                                         "Etes-vous sûr de vouloir quitter cette fenêtre sans sauvegarder " _
                                            & "les modifications de la composition de ce bordereau de reversement ?")
                Case UserMessageResponse.Yes
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Recomputes which buttons are usable from the slip state and the two binding sources.
        ''' </summary>
        Private Sub MajAffiche()
            ' With no slip, or a validated one, the composition is read-only, so every action
            ' button, save and cancel included, is disabled.
            If _Bord Is Nothing OrElse _Bord.HasValidation Then
                Me.Btn_AjouterLot.Enabled = False
                Me.Btn_RetirerLot.Enabled = False
                Me.btnAjouterTout.Enabled = False
                Me.btnRetirerTout.Enabled = False

                Me.Btn_Annuler.Enabled = False
                Me.Btn_Enregistrer.Enabled = False

            Else
                ' Single add or remove needs a current row; the "all" buttons only need a
                ' non-empty list.
                Me.Btn_AjouterLot.Enabled = Me.dBindElementsDispo.Current IsNot Nothing AndAlso Me.dBindElementsDispo.Count > 0
                Me.Btn_RetirerLot.Enabled = Me.dBindElementsRattaches.Current IsNot Nothing AndAlso Me.dBindElementsRattaches.Count > 0

                Me.btnAjouterTout.Enabled = Me.dBindElementsDispo.Count > 0
                Me.btnRetirerTout.Enabled = Me.dBindElementsRattaches.Count > 0

                Me.Btn_Annuler.Enabled = True
                Me.Btn_Enregistrer.Enabled = True
            End If
        End Sub

        ''' <summary>Actions particulières à effectuer lorsque les éléments sont comptés</summary>
        ''' <param name="e">Données liées à l'évènement</param>
        ''' <remarks>Met à jour l'état des contrôles de la fenêtre</remarks>
        Protected Overrides Sub OnCompteElements(ByVal e As System.EventArgs)
            MyBase.OnCompteElements(e)

            ' Shows both counts in the status bar, then refreshes the buttons, because every count
            ' change can enable or disable them.
            Me.StatusSetInfo(FormIcons.Information, "Nb cotis. dispo. : {0} - Nb cotis. rattachées : {1}", Me.dBindElementsDispo.Count, Me.dBindElementsRattaches.Count)
            Me.MajAffiche()
            Me.CursorSetDefaut()
        End Sub

        'Chargement des données de la fenetre
        Private Sub LoadElements(bChangeDispoOnly As Boolean)
            ' Returns at once while Init is still running; Me_FormLoaded clears the flag and calls
            ' again.
            If _BSuspendDataLoading Then Exit Sub

            ' The filters are read before the lists are rebuilt. An empty with-title selection
            ' means Null, that is, every contribution.
            Dim Type As TypeCotisation = Me.cmbTypeCotisation.SelectedModel
            Dim AvecTitre As TriState = TriState.Null
            If Me.cmbAvecTitre.SelectedModel IsNot Nothing Then
                AvecTitre = Me.cmbAvecTitre.SelectedModel
            End If

            ' Nothing is loaded until the slip has an organisme.
            If _Bord IsNot Nothing AndAlso _Bord.Organisme IsNot Nothing Then
                'Liaison aux données
                Me.dBindElementsDispo.DataSource = GetType(BilanCvoCotisation)
                If Not bChangeDispoOnly Then Me.dBindElementsRattaches.DataSource = GetType(BilanCvoCotisation)

                Me.CursorSetHourglass()

                'Chargement des cotisations disponibles
                _ElementsDispo = BilanCvoCotisationCollection.NewInstance
                ' With bChangeDispoOnly True the attached list is kept as it is, so filter changes
                ' never discard pending attachments.
                If Not bChangeDispoOnly Then _ElementsSelect = BilanCvoCotisationCollection.NewInstance

                If Type IsNot Nothing Then
                    ' Available contributions are loaded only when a type is chosen; otherwise the
                    ' list stays empty. Progress events raised during the load are routed to
                    ' HandleBaseFormEvents.
                    For Each Cot As BilanCvoCotisation In BilanCvoCotisationCollection.LoadForTransfertDetteCvo(Type, AvecTitre, New EventHandler(Of DataProcessingEventArgs)(AddressOf HandleBaseFormEvents))
                        ' The tag "type-withTitle", for example "12-True", is later compared with
                        ' the current filters to decide whether a removed contribution goes back
                        ' to the available list.
                        Cot.Tag = "{0}-{1}".ToFormatInvariant(Cot.CodeTypeCotisation, Cot.HasTitre)

                        _ElementsDispo.Add(Cot)
                    Next
                End If

                'Chargement des cotisations rattachées
                If Not bChangeDispoOnly Then
                    For Each Cot As BilanCvoCotisation In _Bord.Cotisations
                        Cot.Tag = "{0}-{1}".ToFormatInvariant(Cot.CodeTypeCotisation, Cot.HasTitre)

                        _ElementsSelect.Add(Cot)
                    Next
                End If

                'Affichage des données
                dBindElementsDispo.DataSource = _ElementsDispo
                dBindElementsRattaches.DataSource = _ElementsSelect

                ' ResetBindings(False) tells the grids to redisplay every row without any schema
                ' change.
                dBindElementsDispo.ResetBindings(False)
                dBindElementsRattaches.ResetBindings(False)

                Me.CompteElements()
                Me.CursorSetDefaut()
            End If
        End Sub


        ''' <summary>Charges les types de cotisation disponibles dans le système</summary>
        ''' <remarks>On marque la donnée comme chargée si elle se charge correctement (pas d'exception non gérée)</remarks>
        Private Sub LoadTypeCotisation()
            ' Set first so that Initialize or Clear on the type combo do not trigger a second
            ' reload while the combo is rebuilt.
            _BypassTypeCotisationChangedEvent = True

            ' A year, a slip with an organisme and a species are all needed. If any of them is
            ' missing, the code falls through to the clearing branch at the end.
            If Me.cmbCampagne.Annee IsNot Nothing AndAlso _Bord IsNot Nothing AndAlso _Bord.Organisme IsNot Nothing Then
                Dim espece As RefFacturationDivers = TryCast(Me.cmbEspece.SelectedModel, RefFacturationDivers)

                If espece IsNot Nothing Then
                    ' The types are loaded for the species value, the year converted with
                    ' ToOldAnnee, the organisme fetched by the code "ATMRU" and the slip's own
                    ' organisme.
                    Dim organismeAtm As Organisme = Organisme.GetOrganisme("ATMRU")

                    Dim items As New IntegerComboItemCollection()

                    For Each type As TypeCotisation In TypeCotisationCollection.Load(espece.ValRef, Me.cmbCampagne.Annee.ToOldAnnee, organismeAtm, _Bord.Organisme)
                        items.Add(type.IdTypeCotisation, type.Libelle, type)
                    Next

                    ' With at least one type the combo is filled and the available list reloaded.
                    ' The early exit skips the clearing below.
                    If (items IsNot Nothing AndAlso items.Count <> 0) Then
                        Me.cmbTypeCotisation.Initialize(items)
                        Me.CompteElements()
                        Me.LoadElements(True)

                        _BypassTypeCotisationChangedEvent = False
                        Exit Sub
                    End If
                End If
            End If

            ' With no type to offer, the combo is emptied and the available list reloaded, which
            ' leaves it empty because no type is selected.
            Me.cmbTypeCotisation.Clear()
            Me.LoadElements(True)

            _BypassTypeCotisationChangedEvent = False
        End Sub

        ''' <summary>
        ''' Moves the current available contribution to the slip. The lists change only if
        ''' MajElement accepts it.
        ''' </summary>
        Private Sub AjouterElement()
            If _Bord Is Nothing OrElse _Bord.HasValidation Then Exit Sub
            Me.CursorSetHourglass()

            Dim cot As BilanCvoCotisation = dBindElementsDispo.Current
            If cot Is Nothing Then
                Me.CursorSetDefaut()
                Exit Sub
            End If

            If _Bord.MajElement(cot, ActionTransfertAtm.Ajouter) Then
                _ElementsSelect.Add(cot)

                ' Removes the first entry with the same ObjectId, so the available list drops that
                ' contribution even if it is held as another instance.
                For lCpt As Integer = 0 To _ElementsDispo.Count - 1
                    If _ElementsDispo(lCpt).ObjectId = cot.ObjectId Then
                        _ElementsDispo.RemoveAt(lCpt)
                        Exit For
                    End If
                Next

                Me.CompteElements()
            End If
            Me.CursorSetDefaut()
        End Sub

        ''' <summary>
        ''' Detaches the current contribution from the slip. The lists change only when MajElement
        ''' accepts it and a with-title filter is selected.
        ''' </summary>
        Private Sub RetirerElement()
            If _Bord Is Nothing OrElse _Bord.HasValidation Then Exit Sub
            Me.CursorSetHourglass()

            Dim cot As BilanCvoCotisation = dBindElementsRattaches.Current
            If cot IsNot Nothing AndAlso _Bord.MajElement(cot, ActionTransfertAtm.Retirer) Then
                Dim typeCot As TypeCotisation = Me.cmbTypeCotisation.SelectedModel

                If Me.cmbAvecTitre.SelectedModel IsNot Nothing Then
                    Dim avecTitre As TriState = Me.cmbAvecTitre.SelectedModel
                    ' "NOTHING" can never match a "type-withTitle" tag, so without a selected type
                    ' the removed contribution does not go back to the available list.
                    Dim critere As String = "NOTHING"

                    If typeCot IsNot Nothing Then
                        critere = String.Empty

                        ' The criteria string lists the tags the current filters accept. For type
                        ' 12 and Null it becomes "12-False¤12-True¤".
                        If avecTitre = TriState.False Or avecTitre = TriState.Null Then critere += "{0}-{1}¤".ToFormatInvariant(typeCot.IdTypeCotisation, False)
                        If avecTitre = TriState.True Or avecTitre = TriState.Null Then critere += "{0}-{1}¤".ToFormatInvariant(typeCot.IdTypeCotisation, True)
                    End If

                    ' Both sides are wrapped in "¤" so that only whole tags match. For example
                    ' "¤12-True¤" is found in "¤12-False¤12-True¤", while a tag such as "2-True"
                    ' is not matched inside "12-True".
                    If ("¤" & critere).Contains("¤" & cot.Tag.ToString & "¤") Then _ElementsDispo.Add(cot)

                    For lCpt As Integer = 0 To _ElementsSelect.Count - 1
                        If _ElementsSelect(lCpt).ObjectId = cot.ObjectId Then
                            ' When the last attached row is about to go, focus moves to the save
                            ' button first.
                            If _ElementsSelect.Count = 1 Then Me.Btn_Enregistrer.Focus()
                            _ElementsSelect.RemoveAt(lCpt)
                            Exit For
                        End If
                    Next

                    Me.CompteElements()
                End If
            End If

            Me.CursorSetDefaut()
        End Sub

        ''' <summary>
        ''' Attaches every available contribution in one MajElement call, then moves them all to the
        ''' attached list.
        ''' </summary>
        Private Sub AjouterTout()
            If _Bord Is Nothing OrElse _Bord.HasValidation Then Exit Sub
            Me.CursorSetHourglass()

            If _Bord.MajElement(_ElementsDispo, ActionTransfertAtm.Ajouter) Then
                For Each cot As BilanCvoCotisation In _ElementsDispo
                    _ElementsSelect.Add(cot)
                Next

                ' The available list is cleared only after the copy loop, because a collection
                ' must not be changed while For Each walks it.
                _ElementsDispo.Clear()
                Me.CompteElements()
            End If

            Me.CursorSetDefaut()
        End Sub

        ''' <summary>
        ''' Detaches every attached contribution at once. The criteria are built first, exactly as
        ''' in RetirerElement.
        ''' </summary>
        Private Sub RetirerTout()
            If _Bord Is Nothing OrElse _Bord.HasValidation Then Exit Sub
            Me.CursorSetHourglass()

            Dim typeCot As TypeCotisation = Me.cmbTypeCotisation.SelectedModel

            If Me.cmbAvecTitre.SelectedModel IsNot Nothing Then
                Dim avecTitre As TriState = Me.cmbAvecTitre.SelectedModel
                Dim critere As String = "NOTHING"

                If typeCot IsNot Nothing Then
                    critere = String.Empty

                    If avecTitre = TriState.False Or avecTitre = TriState.Null Then critere += "{0}-{1}¤".ToFormatInvariant(typeCot.IdTypeCotisation, False)
                    If avecTitre = TriState.True Or avecTitre = TriState.Null Then critere += "{0}-{1}¤".ToFormatInvariant(typeCot.IdTypeCotisation, True)
                End If

                If _Bord.MajElement(_ElementsSelect, ActionTransfertAtm.Retirer) Then
                    ' Only contributions whose tag matches the current filters are returned to the
                    ' available list. The others leave both lists.
                    For Each cot As BilanCvoCotisation In _ElementsSelect
                        If ("¤" & critere).Contains("¤" & cot.Tag.ToString & "¤") Then _ElementsDispo.Add(cot)
                    Next

                    Me.Btn_Enregistrer.Focus()

                    ' Cleared after the loop for the same reason as in AjouterTout.
                    _ElementsSelect.Clear()
                    Me.CompteElements()
                End If
            End If

            Me.CursorSetDefaut()
        End Sub

        ''' <summary>
        ''' Rebuilds the grid's columns from scratch, each one bound to a display property of
        ''' BilanCvoCotisation.
        ''' </summary>
        Private Shared Sub CreateColums(ByRef dGrid As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView)
            dGrid.Columns.Clear()

            BaseForm.CreateColumn(dGrid, "LibelleNumeroOrdreComplet", "N° Fact.", 100, True, True, "", DataGridViewContentAlignment.MiddleCenter, True)
            BaseForm.CreateColumn(dGrid, "NumeroTiersComplet", "Cheptel", 80, True, True, "", DataGridViewContentAlignment.MiddleCenter, False)
            BaseForm.CreateColumn(dGrid, "FactureDestinataire1", "Nom", 250, True, True, "", DataGridViewContentAlignment.MiddleLeft, False)
            BaseForm.CreateColumn(dGrid, "FactureCommune", "Commune", 150, False, True, "", DataGridViewContentAlignment.MiddleLeft, False)
            BaseForm.CreateColumn(dGrid, "LibelleCvoTotalHT", "CVO - HT", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
            BaseForm.CreateColumn(dGrid, "LibelleCvoTotalTVA", "CVO - TVA", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
            BaseForm.CreateColumn(dGrid, "LibelleCvoTotalTTC", "CVO - TTC", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)

        End Sub

        ''' <summary>
        ''' Status text shown while the contribution query runs.
        ''' </summary>
        Protected Overrides Sub BeginExecQueryAction(e As BeginExecQueryEventArgs)
            ' Paramétrage du statut
            MyBase.BeginExecQueryAction(e)
            Me.StatusSetInfo(FormIcons.Loupe, "Recherche des cotisations transférables ...")
        End Sub

        ''' <summary>
        ''' Status text shown while the query results are being read.
        ''' </summary>
        Protected Overrides Sub BeginLoadDataAction(e As BeginLoadDataEventArgs)
            ' Paramétrage du statut
            MyBase.BeginLoadDataAction(e)
            Me.StatusSetInfo(FormIcons.Import, "Chargement des cotisations transférables ...")
        End Sub

#End Region

#Region " Control Events "

        ''' <summary>
        ''' The type list depends on the year and the species, so a change to either rebuilds it.
        ''' </summary>
        Private Sub ctlCampagne_AnneeChanged(sender As Object, e As EventArgs) Handles cmbCampagne.AnneeChanged
            Me.LoadTypeCotisation()
        End Sub

        Private Sub cmbEspece_ValueChanged(sender As Object, e As EventArgs) Handles cmbEspece.ValueChanged
            Me.LoadTypeCotisation()
        End Sub

        ''' <summary>
        ''' The with-title filter reloads only the available list, and the attached list keeps its
        ''' pending changes.
        ''' </summary>
        Private Sub cmbAvecTitre_ValueChanged(sender As Object, e As EventArgs) Handles cmbAvecTitre.ValueChanged
            Me.LoadElements(True)
        End Sub

        Private Sub cmbTypeCotisation_ValueChanged(sender As Object, e As EventArgs) Handles cmbTypeCotisation.ValueChanged
            ' Ignored while LoadTypeCotisation is rebuilding the combo, because it reloads the
            ' list itself.
            If _BypassTypeCotisationChangedEvent Then Exit Sub

            Me.LoadElements(True)
        End Sub

        ''' <summary>
        ''' A change of current row on either side refreshes the button states.
        ''' </summary>
        Private Sub dBind_RecusRattachees_CurrentChanged(sender As Object, e As EventArgs) Handles dBindElementsRattaches.CurrentChanged
            Me.MajAffiche()
        End Sub

        Private Sub dBindCommandesEnCours_CurrentChanged(sender As Object, e As EventArgs) Handles dBindElementsDispo.CurrentChanged
            Me.MajAffiche()
        End Sub

#End Region

#Region " Dispose Support "

        ''' <summary>
        ''' The _Disposed flag turns repeated calls into no-ops. The data worker is disposed only on
        ''' an explicit dispose, not from a finalizer.
        ''' </summary>
        Protected Overrides Sub AdditionnalDispose(disposing As Boolean)
            If _Disposed Then Exit Sub

            If disposing Then
                If _DbWorker IsNot Nothing Then _DbWorker.Dispose()
            End If

            _Disposed = True
            MyBase.Dispose(disposing)
        End Sub

#End Region

    End Class

End Namespace
#End Region
