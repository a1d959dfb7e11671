' Lets the user build a reversal slip (`BordereauAtm`) by moving elements between an "available"
' grid and an "attached" grid; in `Bordereau` mode the elements are slips, in `FactureTitre` mode
' they are invoices. `Init` must run before the form is shown: it stores the slip and mode, builds
' both grids and fills the filter combo while data loading is suspended. `FormLoaded` then lifts
' the suspension and loads both lists. Each move asks the element to reverse or un-reverse itself
' and records it in a dictionary keyed by `IdBilanCvo`. Saving hands those recorded elements to
' `TraiterConstitution`, and closing is blocked unless the save succeeded, a cancel was confirmed
' or the slip is validated.
Imports System.ComponentModel
Imports GallaTor.Extensions
Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Winforms.KryptonToolkit.Forms
Imports Lordaren.Facturation.Objets
Imports Lordaren.InterServices.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.Compta
Public NotInheritable Class DetailBodereauAtm
    ''' <summary>
    ''' The base form receives the service provider. `Init` still has to be called afterwards, since
    ''' every handler reads `_Bord` and the lists it prepares.
    ''' </summary>
    Public Sub New(services As IServiceProvider)
        MyBase.New(services)
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Backs the available grid. A new list is built on every call to `LoadElements`, whatever the
    ''' value of its flag.
    ''' </summary>
    Private _ElementsDispo As BindingList(Of BaseBilanCvoElementAtm)
    ''' <summary>
    ''' Backs the attached grid. It is rebuilt only by a full load (`bChangeDispoOnly` False), so
    ''' moves made by the user survive changes of year or filter.
    ''' </summary>
    Private _ElementsSelect As BindingList(Of BaseBilanCvoElementAtm)
    ''' <summary>
    ''' Every element moved in either direction, keyed by `IdBilanCvo`. A later move of the same
    ''' element overwrites the entry, so only its last state is saved.
    ''' </summary>
    Private _ListeASauvagarder As Dictionary(Of Integer, BaseBilanCvoElementAtm)
    ''' <summary>
    ''' True while the filter combo is being rebuilt, so the combo's `ValueChanged` event does not
    ''' start a second reload on top of the one the rebuild performs itself.
    ''' </summary>
    Private _IsLoadingFilterDemFact As Boolean
    Private _Bord As BordereauAtm
    Private _Mode As ModeConstitutionBordAtm
    ''' <summary>
    ''' True from `Init` until `FormLoaded`. While it is set, `LoadElements` returns at once, so
    ''' loads triggered during setup query nothing.
    ''' </summary>
    Private _BSuspendDataLoading As Boolean
    ''' <summary>
    ''' Set only after a confirmed cancel or a successful save, so that `FormClosing` does not ask
    ''' the user again.
    ''' </summary>
    Private _BAllowClosing As Boolean

    ''' <summary>
    ''' Precondition: `bord` must not be Nothing. The suspend flag is set first, so the reload that
    ''' `FillComboDemandeFacturationFilter` triggers further down does nothing until the form has
    ''' loaded.
    ''' </summary>
    Public Sub Init(bord As BordereauAtm, mode As ModeConstitutionBordAtm)
        If bord Is Nothing Then Throw New ArgumentNullException(NameOf(bord))

        _BSuspendDataLoading = True
        _BAllowClosing = False
        _Bord = bord
        _Mode = mode
        ' The year selector receives 2009 and the slip's accounting year number as its bounds.
        Me.ctlExerciceComptable.FillAnnees(2009, _Bord.AnneeComptable.AnneeNumber)
        Call CreateColums(dGrid_ElementsDispo)
        Call CreateColums(dGrid_ElementsRattachees)
        ' Binding the type first gives the binding source the `BordereauAtm` property list, then
        ' the instance replaces it as the bound object.
        Me.dBindBordereauATM.DataSource = GetType(BordereauAtm)
        If _Bord IsNot Nothing Then
            Me.dBindBordereauATM.DataSource = _Bord
        End If
        ' The mode only changes the two grid captions here. `None` keeps the designer's text.
        Select Case _Mode
            Case ModeConstitutionBordAtm.Bordereau
                Me.lblElementDispo.Text = "Liste des bordereaux à reverser"
                Me.lblElementRattaches.Text = "Liste des bordereaux rattachés à ce reversement"

            Case ModeConstitutionBordAtm.FactureTitre
                Me.lblElementDispo.Text = "Liste des factures (titres) à reverser"
                Me.lblElementRattaches.Text = "Liste des factures (titres) rattachées à ce reversement"

            Case ModeConstitutionBordAtm.None
        End Select
        ' Clears the guard so the fill below really rebuilds the combo. The reload it calls is
        ' still skipped, because loading is suspended.
        _IsLoadingFilterDemFact = False
        Call Me.FillComboDemandeFacturationFilter()
        ' The dirty dictionary is created last and starts empty for each `Init`.
        _ListeASauvagarder = New Dictionary(Of Integer, BaseBilanCvoElementAtm)
    End Sub

#Region " Data processing event handlers "
    ''' <summary>
    ''' The first real load runs here with `bChangeDispoOnly` False, so the attached list is read
    ''' from the slip's own elements.
    ''' </summary>
    Private Sub Me_FormLoaded(sender As Object, e As EventArgs) Handles MyBase.FormLoaded
        MyBase.CursorSetDefaut()
        _BSuspendDataLoading = False
        Me.LoadElements(False)
    End Sub
    ''' <summary>
    ''' The close is cancelled only when closing was not allowed, the slip is not validated and the
    ''' user declines the prompt. A validated slip closes without asking. `And` evaluates both
    ''' sides, so `HasValidation` is read even after a save has set the flag.
    ''' </summary>
    Private Sub Me_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If (Not _BAllowClosing And Not _Bord.HasValidation) _
            AndAlso Not ExitWithoutSaving() Then
            e.Cancel = True
        End If
    End Sub

    Private Sub Btn_AjouterLot_Click(sender As Object, e As EventArgs) Handles Btn_AjouterLot.Click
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
    ''' The flag is set before `Close` so that `FormClosing` lets the form go without a second
    ''' prompt.
    ''' </summary>
    Private Sub Btn_Annuler_Click(sender As Object, e As EventArgs) Handles Btn_Annuler.Click
        If ExitWithoutSaving() Then
            Me._BAllowClosing = True
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The recorded elements are handed to the slip. The form closes only if `TraiterConstitution`
    ''' returns True. Otherwise it stays open with every change still recorded, so the user can
    ''' retry.
    ''' </summary>
    Private Sub Btn_Enregistrer_Click(sender As Object, e As EventArgs) Handles Btn_Enregistrer.Click
        MyBase.CursorSetHourglass()
        If _Bord.TraiterConstitution(_ListeASauvagarder.Values) Then
            Me._BAllowClosing = True
        End If
        MyBase.CursorSetDefaut()
        If Me._BAllowClosing Then Me.Close()
    End Sub

    Private Sub dGrid_ElementsDispo_DoubleClick(sender As Object, e As EventArgs) Handles dGrid_ElementsDispo.DoubleClick
        Me.AjouterElement()
    End Sub
    Private Sub dGrid_ElementsRattachees_DoubleClick(sender As Object, e As EventArgs) Handles dGrid_ElementsRattachees.DoubleClick
        Me.RetirerElement()
    End Sub

    ''' <summary>
    ''' Formatting errors raised while painting are cancelled, so the grids show without an error
    ''' dialog. Errors from other contexts are left to the grid's default handling.
    ''' </summary>
    Private Sub dGrid_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dGrid_ElementsDispo.DataError, dGrid_ElementsRattachees.DataError
        If e.Context = DataGridViewDataErrorContexts.Display Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Shared by both grids. Any cell whose text parses as a decimal equal to zero is shown blank
    ''' on grey. For example "0,00" parses to 0 and is blanked, "12,50" is left as is, and text that
    ''' does not parse, such as a date, is untouched.
    ''' </summary>
    Private Sub dGrid_ElementsDispo_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dGrid_ElementsDispo.CellFormatting, dGrid_ElementsRattachees.CellFormatting
        If e.Value IsNot Nothing Then
            ' The style is copied from the cell's current style, so only the properties set below
            ' change.
            Dim invalidStyle As New DataGridViewCellStyle(e.CellStyle)
            invalidStyle.BackColor = Color.FromArgb(220, 220, 220)
            invalidStyle.SelectionBackColor = Color.FromArgb(170, 170, 170)
            invalidStyle.ForeColor = Color.Black
            invalidStyle.SelectionForeColor = Color.Black
            invalidStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            Dim value As Decimal
            If Decimal.TryParse(e.Value.ToString, value) AndAlso value = 0 Then
                e.CellStyle.ApplyStyle(invalidStyle)
                e.Value = String.Empty
            End If
        End If
    End Sub
#End Region

#Region "Methodes privées"
    ''' <summary>
    ''' Returns True only when the user answers Yes. Any other answer keeps the form open.
    ''' </summary>
    Private Shared Function ExitWithoutSaving() As Boolean
        Dim question As String = "Etes-vous sûr de vouloir quitter cette fenêtre sans sauvegarder les modifications de la composition de ce bordereau de reversement ?"
        Dim resp As UserMessageResponse = UserMessage.MessageQuestion(MessageQuestionType.NoYes, "Quitter sans sauvegarder les modifications ?", question)
        Return resp = UserMessageResponse.Yes
    End Function
    ''' <summary>
    ''' With no slip, or a validated one, all six buttons are disabled and the form is read-only.
    ''' Otherwise the single-move buttons need a current row and a non-empty list, the bulk buttons
    ''' need a non-empty list, and save and cancel are always enabled.
    ''' </summary>
    Private Sub MajAffiche()
        If _Bord Is Nothing OrElse _Bord.HasValidation Then
            Me.Btn_AjouterLot.Enabled = False
            Me.Btn_RetirerLot.Enabled = False
            Me.btnAjouterTout.Enabled = False
            Me.btnRetirerTout.Enabled = False
            Me.Btn_Annuler.Enabled = False
            Me.Btn_Enregistrer.Enabled = False
        Else
            Me.Btn_AjouterLot.Enabled = (Me.dBindElementsDispo.Current IsNot Nothing AndAlso Me.dBindElementsDispo.Count > 0)
            Me.Btn_RetirerLot.Enabled = (Me.dBindElementsRattaches.Current IsNot Nothing AndAlso Me.dBindElementsRattaches.Count > 0)
            Me.btnAjouterTout.Enabled = (Me.dBindElementsDispo.Count > 0)
            Me.btnRetirerTout.Enabled = (Me.dBindElementsRattaches.Count > 0)
            Me.Btn_Annuler.Enabled = True
            Me.Btn_Enregistrer.Enabled = True
        End If
        ' The request filter only applies to invoices, so it is shown in `FactureTitre` mode
        ' whatever the slip's state.
        Me.cmbFilterDemFact.Visible = _Mode = ModeConstitutionBordAtm.FactureTitre
    End Sub

    ''' <summary>
    ''' Runs on the base form's count notification. It reached after each load and move through
    ''' `CompteElements`, shows both list sizes in the status bar for the current mode, then
    ''' refreshes the buttons.
    ''' </summary>
    Protected Overrides Sub OnCompteElements(e As EventArgs)
        MyBase.OnCompteElements(e)
        Select Case _Mode
            Case ModeConstitutionBordAtm.Bordereau
                MyBase.StatusSetInfo(FormIcons.Information, "Nb bord. dispo. : {0} - Nb bord. rattachés : {1}", Me.dBindElementsDispo.Count, Me.dBindElementsRattaches.Count)
            Case ModeConstitutionBordAtm.FactureTitre
                MyBase.StatusSetInfo(FormIcons.Information, "Nb fact. dispo. : {0} - Nb fact. rattachées : {1}", Me.dBindElementsDispo.Count, Me.dBindElementsRattaches.Count)
            Case ModeConstitutionBordAtm.None
        End Select
        Call MajAffiche()
        Call MyBase.CursorSetDefaut()
    End Sub

    ''' <summary>
    ''' Rebuilds the billing-request filter for the current year and organisme, then reloads only
    ''' the available list. Every mode starts with the unfiltered entry, whose model is Nothing, so
    ''' that `GiveSelectedModel` returns Nothing and the invoice query is not filtered. Requests are
    ''' listed only in `FactureTitre` mode, and only when both the year and the organisme are known.
    ''' </summary>
    Private Sub FillComboDemandeFacturationFilter()
        If Not _IsLoadingFilterDemFact Then
            _IsLoadingFilterDemFact = True
            Dim combo As New StringComboItemCollection
            Dim exerciceComptable As Annee = Me.ctlExerciceComptable.Annee.ToOldAnnee
            Dim org As Organisme = Nothing
            If _Bord IsNot Nothing Then
                org = _Bord.Organisme
            End If
            Select Case _Mode
                Case ModeConstitutionBordAtm.Bordereau
                    combo.Add("0", "< Non filtré >", Nothing)
                Case ModeConstitutionBordAtm.FactureTitre
                    combo.Add("0", "< Non filtré >", Nothing)
                    If exerciceComptable IsNot Nothing AndAlso org IsNot Nothing Then
                        For Each demfact As DemandeFacturation In DemandeFacturationCollection.Load(exerciceComptable, org, False, False)
                            ' Each entry is keyed by the request id as an invariant string, shows
                            ' "number - object (type)", and carries the request itself as its
                            ' model for `GiveSelectedModel`.
                            combo.Add(demfact.IdDemandeFacturation.ToNumberInvariantString, "{0} - {1} ({2})".ToFormatInvariant(demfact.LibelleNumeroDemande, demfact.LibelleObjet, demfact.LibelleTypeFacture), demfact)
                        Next
                    End If
                Case ModeConstitutionBordAtm.None
                    combo.Add("0", "< Non filtré >", Nothing)
                Case Else
                    combo.Add("0", "< Non filtré >", Nothing)
            End Select
            Call cmbFilterDemFact.Initialize(combo)
            ' A partial reload, so elements already attached by the user stay attached after the
            ' year or filter changes.
            Call LoadElements(True)
            _IsLoadingFilterDemFact = False
        End If
    End Sub
    ''' <summary>
    ''' Loads nothing while loading is suspended, or when the year, slip or organisme is missing.
    ''' With `bChangeDispoOnly` True, only the available list is rebuilt and the attached list is
    ''' kept. With False, both lists are rebuilt from the database and the slip. The binding sources
    ''' are first pointed at the interface type so that the grids let go of the old lists during the
    ''' rebuild.
    ''' </summary>
    Private Sub LoadElements(bChangeDispoOnly As Boolean)
        If Not _BSuspendDataLoading AndAlso ctlExerciceComptable.Annee IsNot Nothing AndAlso _Bord IsNot Nothing AndAlso _Bord.Organisme IsNot Nothing Then
            Me.dBindElementsDispo.DataSource = GetType(IElementBordereauAtm)
            If Not bChangeDispoOnly Then
                Me.dBindElementsRattaches.DataSource = GetType(IElementBordereauAtm)
            End If
            MyBase.CursorSetHourglass()
            _ElementsDispo = New BindingList(Of BaseBilanCvoElementAtm)
            If Not bChangeDispoOnly Then
                _ElementsSelect = New BindingList(Of BaseBilanCvoElementAtm)
            End If
            If Me.ctlExerciceComptable.Annee IsNot Nothing Then
                ' Holds the ids of the attached elements during a partial reload, so an element
                ' the user has already moved is not listed again as available. For example, with
                ' attached ids 12 and 40, a query returning 12 and 33 adds only 33. On a full load
                ' the set stays empty.
                Dim setElt As HashSet(Of Integer) = New HashSet(Of Integer)
                If bChangeDispoOnly Then
                    For Each elt As BaseBilanCvoElementAtm In _ElementsSelect
                        setElt.Add(elt.IdBilanCvo)
                    Next
                End If
                Select Case _Mode
                    Case ModeConstitutionBordAtm.None
                        Exit Select
                    Case ModeConstitutionBordAtm.Bordereau
                        ' Available slips are queried by year, organisme and the slip's closing
                        ' date. `HandleBaseFormEvents` is passed as a delegate so the query can
                        ' report to the form.
                        For Each newelt As BilanCvoBordereau In BilanCvoBordereauCollection.LoadDispoForReversementAtm(Me.ctlExerciceComptable.Annee.ToOldAnnee, _Bord.Organisme, _Bord.DateClotureCompte, AddressOf HandleBaseFormEvents)
                            ' The tag records year, organisme and the element's billing-request
                            ' code. `RetirerElement` and `RetirerTout` compare it with the current
                            ' filter to decide whether a detached element returns to the available
                            ' list.
                            newelt.Tag = New ElementTag(Me.ctlExerciceComptable.Annee.ToOldAnnee, _Bord.Organisme, newelt)
                            If Not setElt.Contains(newelt.IdBilanCvo) Then _ElementsDispo.Add(newelt)
                        Next

                        If Not bChangeDispoOnly Then
                            For Each rattelt As BilanCvoBordereau In _Bord.Bordereaux
                                rattelt.Tag = New ElementTag(Me.ctlExerciceComptable.Annee.ToOldAnnee, _Bord.Organisme, rattelt)
                                _ElementsSelect.Add(rattelt)
                            Next
                        End If

                    Case ModeConstitutionBordAtm.FactureTitre
                        ' The request chosen in the filter narrows the invoice query. It is
                        ' Nothing for the unfiltered entry.
                        Dim demfact As DemandeFacturation = cmbFilterDemFact.GiveSelectedModel(Of DemandeFacturation)()
                        For Each newelt As BilanCvoFacture In BilanCvoFactureCollection.LoadDispoForReversementAtm(Me.ctlExerciceComptable.Annee.ToOldAnnee, _Bord.Organisme, demfact, AddressOf HandleBaseFormEvents)
                            newelt.Tag = New ElementTag(Me.ctlExerciceComptable.Annee.ToOldAnnee, _Bord.Organisme, newelt)
                            If Not setElt.Contains(newelt.IdBilanCvo) Then _ElementsDispo.Add(newelt)
                        Next

                        If Not bChangeDispoOnly Then
                            ' Attached invoices come from the slip's `Factures` and are tagged
                            ' just like the available ones.
                            For Each rattelt As BaseBilanCvoElementAtm In _Bord.Factures
                                rattelt.Tag = New ElementTag(Me.ctlExerciceComptable.Annee.ToOldAnnee, _Bord.Organisme, rattelt)
                                _ElementsSelect.Add(rattelt)
                            Next
                        End If
                End Select
            End If
            ' The lists are re-bound and their bindings reset so both grids redraw. The count then
            ' refreshes the status bar and the buttons.
            Me.dBindElementsDispo.DataSource = _ElementsDispo
            Me.dBindElementsRattaches.DataSource = _ElementsSelect
            Me.dBindElementsDispo.ResetBindings(False)
            Me.dBindElementsRattaches.ResetBindings(False)
            Me.CompteElements()
            MyBase.CursorSetDefaut()
        End If
    End Sub
    ''' <summary>
    ''' Inserts the element or replaces the existing entry under its `IdBilanCvo`, so an element
    ''' added and then removed appears once, in its latest state.
    ''' </summary>
    Private Sub AddToDirtyElements(elt As BaseBilanCvoElementAtm)
        If _ListeASauvagarder.ContainsKey(elt.IdBilanCvo) Then
            _ListeASauvagarder(elt.IdBilanCvo) = elt
        Else
            _ListeASauvagarder.Add(elt.IdBilanCvo, elt)
        End If
    End Sub
    ''' <summary>
    ''' Moves the current available element to the attached list. An element already reversed moves
    ''' without a call. Otherwise `ReverserAtm` on the slip must return True, and if it returns
    ''' False nothing changes. Only the first available entry with the same `ObjectId` is removed.
    ''' </summary>
    Private Sub AjouterElement()
        If _Bord IsNot Nothing AndAlso Not _Bord.HasValidation Then
            Dim elt As BaseBilanCvoElementAtm = DirectCast(Me.dBindElementsDispo.Current, BaseBilanCvoElementAtm)
            If elt IsNot Nothing Then
                If elt.EstReverseAtm OrElse elt.ReverserAtm(_Bord) Then
                    _ElementsSelect.Add(elt)
                    Call AddToDirtyElements(elt)

                    For i As Integer = 0 To _ElementsDispo.Count - 1
                        If _ElementsDispo(i).ObjectId = elt.ObjectId Then
                            _ElementsDispo.RemoveAt(i)
                            Exit For
                        End If
                    Next
                    Me.CompteElements()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves the current attached element back. A tag is built from the current filter, with 0 when
    ''' unfiltered. An element that is not reversed moves directly, otherwise `OterReversementAtm`
    ''' must succeed. The element rejoins the available list only if its tag fits the filter. For
    ''' example, with request 7 selected, an element tagged 9 just leaves the attached list and
    ''' reappears once the filter allows it.
    ''' </summary>
    Private Sub RetirerElement()
        If _Bord IsNot Nothing AndAlso Not _Bord.HasValidation Then
            Dim elt As BaseBilanCvoElementAtm = DirectCast(Me.dBindElementsRattaches.Current, BaseBilanCvoElementAtm)
            If elt IsNot Nothing Then
                Dim demfact As DemandeFacturation = cmbFilterDemFact.GiveSelectedModel(Of DemandeFacturation)()
                Dim ett As ElementTag
                If demfact Is Nothing Then
                    ett = New ElementTag(Me.ctlExerciceComptable.Annee.ToOldAnnee, _Bord.Organisme, 0)
                Else
                    ett = New ElementTag(Me.ctlExerciceComptable.Annee.ToOldAnnee, _Bord.Organisme, demfact.IdDemandeFacturation)
                End If
                If Not elt.EstReverseAtm OrElse elt.OterReversementAtm() Then
                    Call AddToDirtyElements(elt)
                    If ett.IsSameTag(CType(elt.Tag, ElementTag)) Then
                        _ElementsDispo.Add(elt)
                    End If

                    For i As Integer = 0 To _ElementsSelect.Count - 1
                        If _ElementsSelect(i).ObjectId = elt.ObjectId Then
                            ' The save button takes focus when the last attached row is about to
                            ' go, since that row's grid is left empty.
                            If (_ElementsSelect.Count = 1) Then
                                Me.Btn_Enregistrer.Focus()
                            End If
                            _ElementsSelect.RemoveAt(i)
                            Exit For
                        End If
                    Next
                    Me.CompteElements()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Walks the available list by index. After each `RemoveAt`, `i` is decremented so the element
    ''' that shifted into position `i` is not skipped. The loop bound is evaluated once, so the
    ''' `Count` check ends the loop when the list empties. With three elements, index 0 is processed
    ''' three times, and then `Count` 0 exits. If an element refuses `ReverserAtm`, the method
    ''' returns at once, leaving that element and the later ones available, and the count refresh at
    ''' the end is not reached.
    ''' </summary>
    Private Sub AjouterTout()
        If _Bord IsNot Nothing AndAlso Not _Bord.HasValidation Then
            For i As Integer = 0 To _ElementsDispo.Count - 1
                If _ElementsDispo.Count = 0 Then
                    Exit For
                Else
                    Dim elt As BaseBilanCvoElementAtm = _ElementsDispo(i)
                    If elt.EstReverseAtm OrElse elt.ReverserAtm(_Bord) Then
                        Call AddToDirtyElements(elt)
                        _ElementsSelect.Add(elt)
                        If (_ElementsDispo.Count = 1) Then
                            Me.Btn_Enregistrer.Focus()
                        End If
                        _ElementsDispo.RemoveAt(i)
                        i -= 1
                    Else
                        Exit Sub
                    End If
                End If
            Next
            Me.CompteElements()
        End If
    End Sub
    ''' <summary>
    ''' Same index walk as `AjouterTout`, but over the attached list. Each element is un-reversed if
    ''' needed, recorded as dirty, and returned to the available list only when its tag matches the
    ''' current filter. The first refusal from `OterReversementAtm` returns at once, leaving the
    ''' rest attached.
    ''' </summary>
    Private Sub RetirerTout()
        If _Bord IsNot Nothing AndAlso Not _Bord.HasValidation Then
            Dim demfact As DemandeFacturation = cmbFilterDemFact.GiveSelectedModel(Of DemandeFacturation)()
            Dim ett As ElementTag
            If demfact Is Nothing Then
                ett = New ElementTag(Me.ctlExerciceComptable.Annee.ToOldAnnee, _Bord.Organisme, 0)
            Else
                ett = New ElementTag(Me.ctlExerciceComptable.Annee.ToOldAnnee, _Bord.Organisme, demfact.IdDemandeFacturation)
            End If
            For i As Integer = 0 To _ElementsSelect.Count - 1
                If _ElementsSelect.Count = 0 Then
                    Exit For
                Else
                    Dim elt As BaseBilanCvoElementAtm = _ElementsSelect(i)
                    If Not elt.EstReverseAtm OrElse elt.OterReversementAtm() Then
                        Call AddToDirtyElements(elt)
                        If ett.IsSameTag(CType(elt.Tag, ElementTag)) Then
                            _ElementsDispo.Add(elt)
                        End If
                        If (_ElementsSelect.Count = 1) Then
                            Me.Btn_Enregistrer.Focus()
                        End If
                        _ElementsSelect.RemoveAt(i)
                        i -= 1
                    Else
                        Exit Sub
                    End If
                End If
            Next
            Me.Btn_Enregistrer.Focus()
            Me.CompteElements()
        End If
    End Sub

    ''' <summary>
    ''' Both grids get the same fixed layout: date, label and campaign, then count, UBE, HT, TVA and
    ''' TTC for each of the seven groups plus the totals, 43 columns in all. Count columns are
    ''' centred and amount columns right-aligned. The columns are cleared first, so a repeated call
    ''' does not duplicate them.
    ''' </summary>
    Private Shared Sub CreateColums(ByRef dGrid As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView)

        dGrid.Columns.Clear()

        SimpleBaseForm.CreateColumn(dGrid, "DatePiece", "Date", 70, True, True, "d", DataGridViewContentAlignment.MiddleCenter, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibellePiece", "Libellé", 100, True, True, "", DataGridViewContentAlignment.MiddleCenter, True)
        SimpleBaseForm.CreateColumn(dGrid, "Campagne", "Campagne", 70, True, True, "", DataGridViewContentAlignment.MiddleCenter, True)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoBovinNombrePieces", "Bovin - Nb.", 75, False, True, "", DataGridViewContentAlignment.MiddleCenter, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoBovinUBE", "Bovin - UBE", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoBovinHT", "Bovin - HT", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoBovinTVA", "Bovin - TVA", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoBovinTTC", "Bovin - TTC", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoOvinNombrePieces", "Ovin - Nb.", 75, False, True, "", DataGridViewContentAlignment.MiddleCenter, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoOvinUBE", "Ovin - UBE", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoOvinHT", "Ovin - HT", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoOvinTVA", "Ovin - TVA", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoOvinTTC", "Ovin - TTC", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoCaprinNombrePieces", "Caprin - Nb.", 75, False, True, "", DataGridViewContentAlignment.MiddleCenter, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoCaprinUBE", "Caprin - UBE", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoCaprinHT", "Caprin - HT", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoCaprinTVA", "Caprin - TVA", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoCaprinTTC", "Caprin - TTC", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoForfaitOCNombrePieces", "Forfait O/C - Nb.", 75, False, True, "", DataGridViewContentAlignment.MiddleCenter, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoForfaitOCUBE", "Forfait O/C - UBE", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoForfaitOCHT", "Forfait O/C - HT", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoForfaitOCTVA", "Forfait O/C - TVA", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoForfaitOCTTC", "Forfait O/C - TTC", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoOvinCaprinNombrePieces", "OvinCaprin - Nb.", 75, False, True, "", DataGridViewContentAlignment.MiddleCenter, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoOvinCaprinUBE", "OvinCaprin - UBE", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoOvinCaprinHT", "OvinCaprin - HT", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoOvinCaprinTVA", "OvinCaprin - TVA", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoOvinCaprinTTC", "OvinCaprin - TTC", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoEquinNombrePieces", "Equin - Nb.", 75, False, True, "", DataGridViewContentAlignment.MiddleCenter, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoEquinUBE", "Equin - UBE", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoEquinHT", "Equin - HT", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoEquinTVA", "Equin - TVA", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoEquinTTC", "Equin - TTC", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoVolailleNombrePieces", "Volaille - Nb.", 75, False, True, "", DataGridViewContentAlignment.MiddleCenter, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoVolailleUBE", "Volaille - UBE", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoVolailleHT", "Volaille - HT", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoVolailleTVA", "Volaille - TVA", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoVolailleTTC", "Volaille - TTC", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoTotalNombrePieces", "Total - Nb.", 75, False, True, "", DataGridViewContentAlignment.MiddleCenter, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoTotalUBE", "Total - UBE", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoTotalHT", "Total - HT", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoTotalTVA", "Total - TVA", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)
        SimpleBaseForm.CreateColumn(dGrid, "LibelleCvoTotalTTC", "Total - TTC", 75, False, True, "", DataGridViewContentAlignment.MiddleRight, False)

    End Sub

    ''' <summary>
    ''' Status message shown when the base form begins a query step.
    ''' </summary>
    Protected Overrides Sub BeginExecQueryAction(e As GallaTor.Data.BeginExecQueryEventArgs)
        MyBase.BeginExecQueryAction(e)
        MyBase.StatusSetInfo(FormIcons.Loupe, "Recherche des éléments rattachables ...")
    End Sub
    ''' <summary>
    ''' Status message shown when the base form begins loading data.
    ''' </summary>
    Protected Overrides Sub BeginLoadDataAction(e As GallaTor.Data.BeginLoadDataEventArgs)
        MyBase.BeginLoadDataAction(e)
        MyBase.StatusSetInfo(FormIcons.Import, "Chargement des éléments rattachables ...")
    End Sub
#End Region

#Region "Krypton"
    ''' <summary>
    ''' Billing requests depend on the year, so a year change rebuilds the filter, which in turn
    ''' reloads the available list.
    ''' </summary>
    Private Sub ctlCampagne_AnneeChanged(sender As Object, e As EventArgs) Handles ctlExerciceComptable.AnneeChanged
        Call FillComboDemandeFacturationFilter()
    End Sub

    ''' <summary>
    ''' Skipped while the combo is being rebuilt, because the rebuild already performs its own
    ''' reload.
    ''' </summary>
    Private Sub cmbFilterDemFact_ValueChanged(sender As Object, e As EventArgs) Handles cmbFilterDemFact.ValueChanged
        If Not _IsLoadingFilterDemFact Then
            Call LoadElements(True)
        End If
    End Sub
    ''' <summary>
    ''' Matching key of accounting year number, organisme id and billing-request code, captured when
    ''' an element is loaded and compared with the filter when it is detached.
    ''' </summary>
    Private NotInheritable Class ElementTag
        ''' <summary>
        ''' Takes the request code from the element itself.
        ''' </summary>
        Public Sub New(exerciceCompta As Annee, org As Organisme, element As IElementBordereauAtm)
            Me.New(exerciceCompta, org, element.CodeDemandeFacturation)
        End Sub
        Public Sub New(exerciceCompta As Annee, org As Organisme, cdDemandeFacturation As Integer)
            _ExerciceComptable = exerciceCompta.AnneeNumber
            _CodeOrganisme = org.IdOrganisme
            _CodeDemandeFacturation = cdDemandeFacturation
        End Sub
        Public ReadOnly Property ExerciceComptable As Integer
            Get
                Return _ExerciceComptable
            End Get
        End Property
        Private _ExerciceComptable As Integer
        Public ReadOnly Property CodeOrganisme As String
            Get
                Return _CodeOrganisme
            End Get
        End Property
        Private _CodeOrganisme As String
        Public ReadOnly Property CodeDemandeFacturation As Integer
            Get
                Return _CodeDemandeFacturation
            End Get
        End Property
        Private _CodeDemandeFacturation As Integer

        ''' <summary>
        ''' Returns False for Nothing, or when the year or organisme differs. A zero request code on
        ''' this tag, meaning unfiltered, matches any code on the other tag. For example, this tag
        ''' with code 0 against the same year and organisme with code 15 gives True, while code 15
        ''' against code 9 gives False.
        ''' </summary>
        Public Function IsSameTag(other As ElementTag) As Boolean
            If other Is Nothing Then
                Return False
            End If
            If Me.ExerciceComptable <> other.ExerciceComptable Then
                Return False
            End If
            If Me.CodeOrganisme <> other.CodeOrganisme Then
                Return False
            End If
            If Me.CodeDemandeFacturation <> 0 And Me.CodeDemandeFacturation <> other.CodeDemandeFacturation Then
                Return False
            End If
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Any change of the current attached row refreshes the buttons, so "remove" follows the
    ''' selection.
    ''' </summary>
    Private Sub dBind_RecusRattachees_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dBindElementsRattaches.CurrentChanged
        Me.MajAffiche()
    End Sub
    ''' <summary>
    ''' The same refresh for the available grid, so "add" follows the selection.
    ''' </summary>
    Private Sub dBindCommandesEnCours_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dBindElementsDispo.CurrentChanged
        Me.MajAffiche()
    End Sub

#End Region

End Class
End Namespace
