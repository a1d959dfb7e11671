' A form for adding or removing the optional articles of cotisations. The user first picks an
' organisme, a year, an espèce and a cotisation type that has optional articles. Btn_ValiderMode
' then locks those filters and loads the matching cotisations into the grid. In locked mode a
' cotisation's optional articles are switched by double-clicking its row, by scanning its barcode,
' or for the whole list at once. _ModeLocked decides which controls MajAffiche enables.
' _ValidCotisations holds the loaded list behind dBindCotisations. Filter changes go through
' LoadTypeCotisation, and choosing a type presets the add or remove mode.
Imports Lordaren.Facturation.Objets.DictionarySpecialized
Imports Lordaren.Facturation.Objets
Imports GallaTor.Data
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Core
Imports GallaTor.Extensions
Imports GallaTor.Objets.References
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.Specialized
Imports Lordaren.Facturation.Objets.Specialized


Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Partial Public NotInheritable Class ValideArticlesFacultatifs
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    ''' <summary>
    ''' Cotisations loaded for the selected type and bound to dBindCotisations. Btn_ChangerMode sets
    ''' it to Nothing, and it is also Nothing when the load returns Nothing, so readers test it
    ''' before use.
    ''' </summary>
    Private _ValidCotisations As CotisationForValidationFacultatifCollection
    ''' <summary>
    ''' False lets the user edit the filters; True freezes them and enables the double-click, mass
    ''' and barcode actions. It is set to True in Btn_ValiderMode_Click and to False in
    ''' Btn_ChangerMode_Click.
    ''' </summary>
    Private _ModeLocked As Boolean
    ''' <summary>
    ''' Guards CheckCode against running twice. KeyDown and LostFocus both call it, and the error
    ''' box or DoEvents can move focus away from the text box while a scan is still being handled,
    ''' which raises LostFocus again.
    ''' </summary>
    Private _IsProcessingCodeBarre As Boolean

#Region "Ctors & Factory"
    Public Sub New(ByVal services As IServiceProvider)

        MyBase.New(services)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Me._IsProcessingCodeBarre = False

    End Sub

#End Region

#Region "Evènements du formulaire"
    Private Sub For_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Me.ctlAnnee.FillAnnees(2004)

        ' The espèce combo is filled from the values of a new CotisationEspeceDictionary, each
        ' wrapped as a RefFacturationDivers item.
        Dim FactCouverte As CotisationEspeceDictionary = CotisationEspeceDictionary.NewInstance
        Dim nbF As RefDiversComboItemCollection = New RefDiversComboItemCollection

        For Each rd As RefFacturationDivers In RefFacturationDiversCollection.NewInstance(FactCouverte.Values)
            nbF.Add(rd)
        Next

        Me.cmbEspece.Initialize(nbF)

        ' At load _ModeLocked is still False, so this enables the filters and disables every
        ' action control.
        Me.MajAffiche()

    End Sub

    Private Sub dGrid_Cotisations_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dGrid_Cotisations.DoubleClick

        ' Double-click acts only in locked mode. It flips the current cotisation's optional
        ' articles, saves and reloads that cotisation, then refreshes only its row so the
        ' colouring from CellFormatting follows the new state.
        If Me._ModeLocked Then
            Dim Cotis As CotisationForValidationFacultatif = TryCast(Me.dBindCotisations.Current, CotisationForValidationFacultatif)
            If Cotis IsNot Nothing Then
                If Cotis.ArticlesFacultatifsSelectionnes Then
                    Cotis.OterArticlesFacultatifs()
                Else
                    Cotis.AjouteArticlesFacultatifs()
                End If
                Cotis.SaveToDatabase()
                Cotis.Reload()
                Me.dBindCotisations.ResetCurrentItem()
                Me.CompteElements()
            End If

        End If
    End Sub

    Private Sub dGrid_Cotisations_CellFormatting(ByVal Sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles dGrid_Cotisations.CellFormatting

        ' A negative row or column index marks a header cell, which has no bound cotisation, so it
        ' is skipped.
        If Not (e.ColumnIndex < 0 Or e.RowIndex < 0) Then
            Dim cot As CotisationForValidationFacultatif = CType(dGrid_Cotisations.Rows(e.RowIndex).DataBoundItem, CotisationForValidationFacultatif)
            If cot IsNot Nothing Then
                ' Columns are matched by position, so reordering the grid's columns changes which
                ' cells turn green when the optional articles are selected.
                If (e.ColumnIndex = 3 Or e.ColumnIndex = 4) AndAlso cot.ArticlesFacultatifsSelectionnes Then
                    e.CellStyle.ForeColor = Color.FromArgb(0, 102, 0)
                    e.CellStyle.SelectionForeColor = Color.FromArgb(0, 255, 0)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Any key pressed in the grid clears the barcode box and gives it focus, so the next scan is
    ''' typed there rather than into the grid.
    ''' </summary>
    Private Sub dGrid_Cotisations_KeyDown(ByVal Sender As Object, ByVal e As KeyEventArgs) Handles dGrid_Cotisations.KeyDown
        Me.txtLectureCodeBarre.Text = String.Empty
        Me.txtLectureCodeBarre.Focus()
    End Sub

    Private Sub Btn_Fermer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Fermer.Click

        Me.Close()

    End Sub

    Private Sub Btn_ValiderMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_ValiderMode.Click

        ' The lock is set before MajAffiche so the filters are frozen while LoadCotisations reads
        ' the selected type.
        Me._ModeLocked = True

        Me.MajAffiche()
        Me.LoadCotisations()
        If (Me.dBindCotisations.Count = 0) Then
            UserMessage.MessageInformation("Aucune cotisation trouvée !", "La recherche s'est terminée et aucune cotisation ne répondant aux critères n'a été trouvée.")
            ' When no cotisation matches, the form goes straight back to unlocked mode through the
            ' same handler as the button.
            Me.Btn_ChangerMode_Click(Me, New EventArgs)
        Else
            Me.txtLectureCodeBarre.Text = String.Empty
            Me.txtLectureCodeBarre.Focus()
        End If

    End Sub

    Private Sub Btn_ChangerMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_ChangerMode.Click

        Me._ValidCotisations = Nothing
        ' Binding the source to a Type rather than a list leaves the grid empty while keeping its
        ' columns; OnCompteElements then reports 0.
        Me.dBindCotisations.DataSource = GetType(FactureValidationForBordereau)

        Me._ModeLocked = False

        Me.MajAffiche()

        Me.txtLectureCodeBarre.Text = String.Empty


    End Sub

    Private Sub btnTraiterTout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTraiterTout.Click

        ' The mass action needs locked mode and a non-empty loaded list; otherwise the click does
        ' nothing.
        If Me._ModeLocked AndAlso Me._ValidCotisations IsNot Nothing Then
            If Me._ValidCotisations.Count <> 0 Then

                Dim mode As String

                ' The word only shapes the confirmation text from ck_ModeOterFacultatifs. The loop
                ' below chooses its action from ck_ModeAjouterFacultatifs.
                mode = "ajouter"
                If Me.ck_ModeOterFacultatifs.Checked Then mode = "ôter"

                ' Any answer other than Non starts the processing.
                If UserMessage.MessageQuestion(MessageQuestionType.OuiNon, "Traitement de masse de articles facultatifs", ("Attention, vous allez " + mode + " les articles facultatifs sur l'ensemble des cotisations listées dans le tableau ci-dessous.") + Environment.NewLine + "Etes-vous sûr de vouloir lancer ce traitement ?") <> UserMessageResponse.Non Then

                    ' Appel de la méthode d'initialisation de la barre de progression
                    Me.ProgressBarInitialize(Me._ValidCotisations.Count)

                    ' Définition d'un compteur pour la progression
                    Dim iteration As Integer = 1

                    'Boucle de traitement des cotisations.
                    For Each cot As CotisationForValidationFacultatif In Me._ValidCotisations

                        ' Appel de la méthode de définition des valeurs pour le message à l'utilisateur.
                        Me.StatusSetInfo(FormIcons.Processing, "Traitement de la cotisation n°{0} en cours ...", cot.IdComplementCotisation)

                        ' Appel de la méthode de définition de la valeur de la progression.
                        Me.ProgressBarSetValue(iteration)

                        ' A cotisation already in the target state is left unchanged. Every listed
                        ' cotisation is still saved and reloaded.
                        If Me.ck_ModeAjouterFacultatifs.Checked Then
                            If Not cot.ArticlesFacultatifsSelectionnes Then
                                cot.AjouteArticlesFacultatifs()
                            End If
                        Else
                            If cot.ArticlesFacultatifsSelectionnes Then
                                cot.OterArticlesFacultatifs()
                            End If
                        End If

                        cot.SaveToDatabase()
                        cot.Reload()

                        ' The counter starts at 1, so the bar reaches its maximum on the last
                        ' item. For example, 3 cotisations set the bar to 1, 2 and 3 with a
                        ' maximum of 3.
                        iteration += 1

                    Next

                    Me.ProgressBarReset()
                    Me.StatusClearInfo()

                    ' Every row may have changed, so all bindings are refreshed; False means the
                    ' columns themselves did not change.
                    Me.dBindCotisations.ResetBindings(False)
                    Me.CompteElements()

                End If

            End If
        End If

    End Sub
#End Region

#Region "Evènement des controles metier du formulaire"

    Private Sub cmbEspece_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbEspece.ValueChanged
        Me.LoadTypeCotisation()
    End Sub

    Private Sub cmbTypeCotisation_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTypeCotisation.ValueChanged

        Dim tyc As TypeCotisation = CType(Me.cmbTypeCotisation.SelectedModel, TypeCotisation)

        If tyc IsNot Nothing Then
            ' A type whose optional articles are active by default is preset to removal; any other
            ' type is preset to adding.
            If tyc.Articles.HasArticleFacultatifActiveDefaut Then
                Me.ck_ModeOterFacultatifs.Checked = True
            Else
                Me.ck_ModeAjouterFacultatifs.Checked = True
            End If
            Me.MajAffiche()
        End If

    End Sub

    Private Sub ctlAnnee_AnneeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ctlAnnee.AnneeChanged
        Me.LoadTypeCotisation()
    End Sub

    Private Sub ctlOrganisme_OrganismeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ctlOrganisme.OrganismeChanged
        Me.LoadTypeCotisation()
    End Sub

#End Region

#Region "Methodes privées"

    Private Sub MajAffiche()

        Dim tyc As TypeCotisation = CType(Me.cmbTypeCotisation.SelectedModel, TypeCotisation)

        ' The filter controls are usable only while unlocked, and the action controls only while
        ' locked.
        Me.ctlOrganisme.Enabled = Not Me._ModeLocked
        Me.ctlAnnee.ListeEnabled = Not Me._ModeLocked
        Me.cmbEspece.ListeEnabled = Not Me._ModeLocked
        Me.cmbTypeCotisation.ListeEnabled = Not Me._ModeLocked

        ' Validating also needs a selected cotisation type.
        Me.Btn_ValiderMode.Enabled = Not Me._ModeLocked And Not tyc Is Nothing
        Me.Btn_ChangerMode.Enabled = Me._ModeLocked

        Me.ck_ModeOterFacultatifs.Enabled = Me._ModeLocked
        Me.ck_ModeAjouterFacultatifs.Enabled = Me._ModeLocked

        Me.txtLectureCodeBarre.TextEnabled = Me._ModeLocked

        ' The barcode box length is limited to 1 while no type is selected and to 255 once one is.
        If tyc Is Nothing Then
            Me.txtLectureCodeBarre.MaxLength = 1
        Else
            Me.txtLectureCodeBarre.MaxLength = 255
        End If

        ' Mass processing stays disabled while there is no loaded list or the list is empty,
        ' whatever the mode.
        If Me._ValidCotisations Is Nothing OrElse Me._ValidCotisations.Count = 0 Then
            Me.btnTraiterTout.Enabled = False
        Else
            Me.btnTraiterTout.Enabled = Me._ModeLocked
        End If

        'Gestion de l'affichage du nombre d'éléments

        Me.CompteElements()

    End Sub

    Private Sub LoadTypeCotisation()

        ' Types are loaded only once a year, an organisme and an espèce are all set. Any missing
        ' value, or a load that keeps no type, falls through to clearing the combo below.
        If Me.ctlAnnee.Annee IsNot Nothing AndAlso Me.ctlOrganisme.Organisme IsNot Nothing Then

            Dim EspecePrest As RefFacturationDivers = TryCast(Me.cmbEspece.SelectedModel, RefFacturationDivers)

            If Not EspecePrest Is Nothing Then

                ' Chargement de la collection
                Dim Types As TypeCotisationCollection = TypeCotisationCollection.Load(EspecePrest.ValRef, ctlAnnee.Annee.ToOldAnnee(), Me.ctlOrganisme.Organisme)

                Dim cb As IntegerComboItemCollection = New IntegerComboItemCollection

                ' Only types that have optional articles are offered.
                For Each tyc As TypeCotisation In TypeCotisationCollection.NewInstance(From ty As TypeCotisation In Types Where ty.AvecArticleFacultatif)
                    cb.Add(tyc.IdTypeCotisation, tyc.Libelle, tyc)
                Next

                ' An empty result skips this block and reaches the Clear below, which in turn
                ' disables Btn_ValiderMode through MajAffiche.
                If cb IsNot Nothing AndAlso cb.Count <> 0 Then
                    Me.cmbTypeCotisation.Initialize(cb)
                    Me.cmbTypeCotisation.SelectFirstItem()
                    Me.CompteElements()
                    Me.MajAffiche()
                    Return
                End If

            End If

        End If

        Me.cmbTypeCotisation.Clear()
        Me.MajAffiche()

    End Sub

    Private Sub LoadCotisations()

        Dim tyc As TypeCotisation = CType(Me.cmbTypeCotisation.SelectedModel, TypeCotisation)

        If tyc IsNot Nothing Then

            Me.ResetActions()

            ' HandleBaseFormEvents is passed as a callback to the load.
            Me._ValidCotisations = CotisationForValidationFacultatifCollection.Load(tyc, AddressOf Me.HandleBaseFormEvents)

            If Me._ValidCotisations Is Nothing Then
                Me.dBindCotisations.DataSource = GetType(FactureValidationForBordereau)
            Else
                Me._ValidCotisations.SelectNone()
                Me.dBindCotisations.DataSource = Me._ValidCotisations
            End If

            Me.MajAffiche()

        End If

    End Sub

#End Region

#Region "Compte Elements"

    Protected Overrides Sub OnCompteElements(ByVal e As EventArgs)

        MyBase.OnCompteElements(e)
        ' The count comes from the binding source, so it is 0 whenever the source is bound to a
        ' Type rather than to a list.
        Me.StatusSetInfo(FormIcons.Information, "Nb cotisations : {0}", Me.dBindCotisations.Count)

    End Sub

#End Region

#Region "Actions Database"
    Protected Overrides Sub BeginExecQueryAction(e As BeginExecQueryEventArgs)
        MyBase.BeginExecQueryAction(e)
        ' Status text shown when the search query starts.
        Me.StatusSetInfo(FormIcons.Loupe, "Recherche des cotisations ...")
    End Sub

    Protected Overrides Sub BeginLoadDataAction(e As BeginLoadDataEventArgs)
        MyBase.BeginLoadDataAction(e)
        ' Status text shown when the cotisation data starts loading.
        Me.StatusSetInfo(FormIcons.Import, "Chargement des cotisations ...")
    End Sub

#End Region


#Region "Controles code barre"


    Private Sub txtLectureCodeBarre_LostFocus(sender As Object, e As EventArgs) Handles txtLectureCodeBarre.LostFocus
        Me.CheckCode()
    End Sub

    Private Sub txtLectureCodeBarre_KeyDown(sender As Object, e As KeyEventArgs) Handles txtLectureCodeBarre.KeyDown
        ' Enter or Tab ends a scan. The key is marked handled so the text box does not process it
        ' further.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            e.Handled = True
            Me.CheckCode()
        End If
    End Sub

    Private Sub CheckCode()

        ' Blank text is ignored. This includes the LostFocus that follows clearing the box after a
        ' scan.
        If Not String.IsNullOrWhiteSpace(Me.txtLectureCodeBarre.Text) AndAlso Not Me._IsProcessingCodeBarre Then

            Me._IsProcessingCodeBarre = True

            ' The empty elements object carries the error message when no type is selected; that
            ' case falls through to the error display at AfficheErreur.
            Dim cc As CodeBarreCotisationElements = New CodeBarreCotisationElements

            Dim tyc As TypeCotisation = CType(Me.cmbTypeCotisation.SelectedModel, TypeCotisation)
            If tyc Is Nothing Then
                cc.ErrorMessage = "Le type de cotisation courant n'est pas correctement configuré."
            Else

                Me.CursorSetHourglass()

                ' Parser le code ... 
                cc = CodeBarreCotisationHelper.ParseSequenceCodeBarre(Me.txtLectureCodeBarre.Text)
                ' A parse error skips the checks below and reaches the error display with the
                ' parser's result.
                If Not cc.HasError Then

                    ' Vérifier que le lecteur correspond bien au type de cotisation recherché
                    If cc.CodeTypeCotisation <> tyc.IdTypeCotisation Then
                        ' A scan for another cotisation type is rejected. The message names that
                        ' type's organisme and label when the type exists.
                        If TypeCotisation.TypeCotisationExists(cc.CodeTypeCotisation) Then
                            cc.ErrorMessage = ("Le code barre saisi correspond à une autre catégorie de cotisation, à savoir : {0} <{1}>." _
                                  .ToFormatInvariant(TypeCotisation.GetTypeCotisation(cc.CodeTypeCotisation).Organisme.LibelleCourt, TypeCotisation.GetTypeCotisation(cc.CodeTypeCotisation).Libelle)
                                  )
                        Else
                            cc.ErrorMessage = "Le code barre saisi correspond à une catégorie de cotisation inconnue."
                        End If

                    Else

                        ' Cotisations are matched on FactureNumeroOrdre, and only the first match
                        ' is used.
                        Dim cotis = (From c As CotisationForValidationFacultatif In Me._ValidCotisations Where c.FactureNumeroOrdre = cc.FactureNumeroOrdre Select c)

                        ' On regarde s'il existe une cotisation correspondant aux criteres du code barre
                        If Not cotis.Any Then
                            cc.ErrorMessage = "Le code barre saisi (cotisation n°{0:D5}) ne correspond à aucune cotisation en attente de validation. Cette cotisation est peut-être déjà payée ou annulée.".ToFormatInvariant(cc.FactureNumeroOrdre)
                        Else

                            Dim Coti As CotisationForValidationFacultatif = cotis(0)

                            ' The barcode carries two amounts: Montant3 must equal the total
                            ' without optional articles, and Montant2 the optional-only total. If
                            ' the optional total changed from 12.00 to 15.00 after printing, the
                            ' second test rejects the scan.
                            If Coti.TotalTtcSansFacultatif <> cc.Montant3 Then

                                ' Le code barre est obsolete, le montant de le cotisation a changé 
                                cc.ErrorMessage = "Le montant obligatoire stocké dans code barre saisi ({0:C2}) ne correspond pas au montant obligatoire actuel ({2:C2}) de la cotisation n°{1:D5}.".ToFormat(cc.Montant3, cc.FactureNumeroOrdre, Coti.TotalTtcSansFacultatif)

                            ElseIf Coti.TotalTtcFacultatifSeul <> cc.Montant2 Then

                                ' Le code barre est obsolete, le montant de le cotisation a changé 
                                cc.ErrorMessage = "Le montant facultatif stocké dans code barre saisi ({0:C2}) ne correspond pas au montant facultatif actuel ({2:C2}) de la cotisation n°{1:D5}.".ToFormat(cc.Montant2, cc.FactureNumeroOrdre, Coti.TotalTtcFacultatifSeul)

                            Else

                                ' Valider ou supprimer les articles facultatifs en fonction du mode demandé 
                                If Me.ck_ModeAjouterFacultatifs.Checked Then
                                    ' Scanning a cotisation that is already in the target state
                                    ' reports an error and skips the save.
                                    If Coti.ArticlesFacultatifsSelectionnes Then
                                        cc.ErrorMessage = "Les articles facultatifs de la cotisation n°{0:D5} ont déjà été validés.".ToFormat(cc.FactureNumeroOrdre)
                                        GoTo AfficheErreur
                                    Else
                                        Coti.AjouteArticlesFacultatifs()
                                    End If
                                End If

                                ' The two checkbox tests are independent. If neither box is
                                ' checked, nothing changes, but the cotisation is still saved.
                                If Me.ck_ModeOterFacultatifs.Checked Then
                                    If Not Coti.ArticlesFacultatifsSelectionnes Then
                                        cc.ErrorMessage = "Les articles facultatifs de la cotisation n°{0:D5} sont déjà désactivés.".ToFormat(cc.FactureNumeroOrdre)
                                        GoTo AfficheErreur
                                    Else
                                        Coti.OterArticlesFacultatifs()
                                    End If
                                End If

                                ' Enregistrer les modifications 
                                Coti.SaveToDatabase()

                                ' Sélectionne la cotisation dans la liste
                                Dim idx As Integer = Me._ValidCotisations.FindObjectIndexByDatabasePrimaryKey(Coti.IdComplementCotisation)
                                If idx <> -1 Then
                                    Me.dBindCotisations.Position = idx
                                    Me.dBindCotisations.ResetCurrentItem()
                                End If

                                Me.CompteElements()

                                Me.CursorSetDefaut()
                                Me.txtLectureCodeBarre.Text = String.Empty
                                If Not Me.txtLectureCodeBarre.Focused Then Me.txtLectureCodeBarre.Focus()

                                ' The guard is cleared on this success path and on the error path
                                ' below, so the next scan can be handled.
                                Me._IsProcessingCodeBarre = False

                                Return

                            End If
                        End If
                    End If
                End If
            End If

AfficheErreur:
            ' Pending window messages are processed before the modal error box. Any CheckCode
            ' re-entered during this returns at once because the guard is still set.
            Application.DoEvents()

            UserMessage.MessageCritical("Lecture Code Barre non valide !", cc.ErrorMessage)

            Me.CompteElements()

            Me.CursorSetDefaut()
            ' The box is emptied and focused again so the next scan can follow without a click.
            Me.txtLectureCodeBarre.Text = String.Empty
            If Not Me.txtLectureCodeBarre.Focused Then Me.txtLectureCodeBarre.Focus()

            Me._IsProcessingCodeBarre = False

        End If

    End Sub


#End Region

End Class
End Namespace
