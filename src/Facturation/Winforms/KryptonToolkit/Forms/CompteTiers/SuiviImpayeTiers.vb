' Lists farms (élevages) with unpaid invoices, in one of two modes: dairy control or IPG passport
' flags. Init fixes the mode, and each activation adapts titles, filters and grid columns to it. A
' search resets the data and loads the full collection through the mode's loader into _Impayes.
' FilterView then narrows it by the species and passport check boxes into _ImpayesFiltre, which
' the grid, the selection links, the counters, the detail form and the print dialog all work from.
' Every search or close clears both collections first, so the counters and buttons fall back to
' their empty state.
Imports GallaTor.Data
Imports GallaTor.Extensions
Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Winforms.Core
Imports GallaTor.Winforms.KryptonToolkit.Forms
Imports Lordaren.Facturation.Editions.Etats
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Editions
Imports Lordaren.InterServices.Objets
Imports Lordaren.Winforms.KryptonToolkit.Controls


Namespace Facturation.Winforms.KryptonToolkit.Forms.CompteTiers

    ''' <summary>
    ''' Form that shows the unpaid-invoice tracking for the mode chosen by Init.
    ''' </summary>
    Public NotInheritable Class SuiviImpayeTiers
        Inherits BaseForm

#Region "Attributes && Properties"

        ''' <summary>
        ''' Full result of the last search, or Nothing before any search or after ResetData.
        ''' </summary>
        Private _Impayes As SuiviImpayeCollection
        ''' <summary>
        ''' Subset of _Impayes that passes the check-box filters and is bound to the grid; it is
        ''' Nothing whenever _Impayes is Nothing.
        ''' </summary>
        Private _ImpayesFiltre As SuiviImpayeCollection

        ''' <summary>
        ''' Passed unchanged to each DetailImpayeTiers opened from this form.
        ''' </summary>
        Private ReadOnly _FMajLoader As BaseMajFormLoader
        Private _Mode As ModeSuiviImpayeTiers
        ''' <summary>
        ''' Cleared at the end of the first Activated run whatever the mode, so the one-time warning
        ''' and default date never come back on later activations.
        ''' </summary>
        Private _PremiereActivation As Boolean = True

#End Region 'Attributes

#Region "Constructor && Init"

        ''' <summary>
        ''' Keeps the loader for the detail form; the mode is not known until Init is called.
        ''' </summary>
        Public Sub New(services As IServiceProvider, fMajLoader As BaseMajFormLoader)
            MyBase.New(services)

            ' Cet appel est requis par le concepteur.
            InitializeComponent()

            ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
            _FMajLoader = fMajLoader
        End Sub

        ''' <summary>
        ''' Must be called before the form is activated: Activated, search and print throw
        ''' InvalidOperationException for any mode other than the two handled. One icon set is
        ''' shared by the six flag columns.
        ''' </summary>
        Public Sub Init(mode As ModeSuiviImpayeTiers)
            _Mode = mode

            Dim iconSet As New LordarenDatagridViewIconSet
            colFlagPasseport.DefineIconSet(iconSet)
            colEstActifBovins.DefineIconSet(iconSet)
            colEstActifOvins.DefineIconSet(iconSet)
            colEstActifCaprins.DefineIconSet(iconSet)
            colEstActifPorcins.DefineIconSet(iconSet)
            colEstActifVolailleLapin.DefineIconSet(iconSet)
        End Sub

#End Region 'Constructor && Init

#Region "Form events"

        ''' <summary>
        ''' Runs on every activation, not just the first one. The mode's labels and visibility are
        ''' reapplied each time; the CL warning and the IPG default date apply on the first one only.
        ''' </summary>
        Private Sub SuiviImpayeTiers_Activated(sender As Object, e As EventArgs) Handles Me.Activated
            ' Focus goes to the search button on each activation, so Enter or Space can start a
            ' search.
            btnRechercher.Focus()

            Select Case _Mode
                Case ModeSuiviImpayeTiers.ControleLaitier
                    Me.Text = "Contrôle laitier - Suivi des impayés"

                    lblTitreSelection.Text = "Sélection des impayés CL"

                    lblTitreResultats.Text = "Liste des tiers C.L avec impayés"

                    btnPrintListeFactImpaye.Text = "Impression - Etat des impayés"

                    ' Dairy-control mode hides the species and passport filters and flag columns,
                    ' shows the control agent column, and searches by a number of months instead
                    ' of a maximum date.
                    panEspeces.Visible = False

                    panFlagPasseport.Visible = False

                    colFlagPasseport.Visible = False
                    colEstActifBovins.Visible = False
                    colEstActifOvins.Visible = False
                    colEstActifCaprins.Visible = False
                    colEstActifPorcins.Visible = False
                    colEstActifVolailleLapin.Visible = False

                    colNomAgentCL.Visible = True

                    txtDtMaxRech.Visible = False

                    txtNbMoisRech.Visible = True

                    If _PremiereActivation AndAlso Date.Now.Year >= 2019 Then
                        _PremiereActivation = False
                        UserMessage.MessageWarning(
                            "ATTENTION !",
                            "A partir du 01/01/2019, les factures du contrôle laitier ne sont plus gérées pour cet outil." & Environment.NewLine &
                            "Les impayés qui s'afficheront dans cet écran ne tiendront compte que des factures hors IPG d'avant 2019 et de l'ensemble des factures de l'IPG." & Environment.NewLine &
                            "Pour connaitre les impayés CL à partir de 2019, il faut aller voir sous OCTAGRI ou se renseigner directement auprès du service comptable."
                        )
                    End If

                Case ModeSuiviImpayeTiers.IpgFlagPasseport
                    ' Built from the current date; its PremierJanvier value becomes the default
                    ' maximum date on the first activation only, so a date typed by the user
                    ' survives later activations.
                    Dim premierJanvier As New Annee(Date.Now)

                    Me.Text = "IPG/CPB - Suivi des impayés pour flag passeports"

                    lblTitreSelection.Text = "Sélection des impayés IPG/CPB"

                    lblTitreResultats.Text = "Liste des tiers avec impayés IPG/CPB"

                    btnPrintListeFactImpaye.Text = "Impression - Etat des impayés IPG/CPB"

                    panEspeces.Visible = True

                    panFlagPasseport.Visible = True

                    colFlagPasseport.Visible = True
                    colEstActifBovins.Visible = True
                    colEstActifOvins.Visible = True
                    colEstActifCaprins.Visible = True
                    colEstActifPorcins.Visible = True
                    colEstActifVolailleLapin.Visible = True

                    colNomAgentCL.Visible = False

                    txtDtMaxRech.Visible = True
                    If _PremiereActivation Then txtDtMaxRech.Value = premierJanvier.PremierJanvier

                    txtNbMoisRech.Visible = False

                Case Else
                    Throw New InvalidOperationException("Le mode '{0}' n'est pas pris en charge dans cette fenêtre.".ToFormatInvariant(_Mode))
            End Select

            ' Keeps the print button just left of the close button, with a 6-pixel gap, since its
            ' text and width change with the mode. Example: close button at X=500 and print width
            ' 150 give X=500-150-6=344.
            btnPrintListeFactImpaye.Location = New Point(btnFermer.Location.X - btnPrintListeFactImpaye.Size.Width - 6, btnFermer.Location.Y)

            _PremiereActivation = False
        End Sub

        Private Sub SuiviImpayeTiers_Load(sender As Object, e As EventArgs) Handles Me.Load
            ' Starts with an empty, typed grid, so the counters show zero and print and detail are
            ' disabled.
            Call ResetData()
            Call CompteElements()
        End Sub

        Private Sub btnFermer_Click(sender As Object, e As EventArgs) Handles btnFermer.Click
            Call ResetData()

            Me.Close()
        End Sub

        Private Sub btnRechercher_Click(sender As Object, e As EventArgs) Handles btnRechercher.Click
            ' Each search throws away both collections before loading, so a failed load leaves the
            ' grid empty rather than showing stale rows.
            Call ResetData()

            Select Case _Mode
                Case ModeSuiviImpayeTiers.ControleLaitier
                    LoadImpayesCL()
                Case ModeSuiviImpayeTiers.IpgFlagPasseport
                    LoadImpayesFlagPasseport()
                Case Else
                    Throw New InvalidOperationException("Le mode '{0}' n'est pas pris en charge dans cette fenêtre.".ToFormatInvariant(_Mode))
            End Select
        End Sub

        Private Sub btnPrintListeFactImpaye_Click(sender As Object, e As EventArgs) Handles btnPrintListeFactImpaye.Click
            Dim nomEtat As String

            Dim modele As ModeleListeFactureImpaye

            ' Nothing to print before a search; the dialog receives the filtered subset, not the
            ' full collection.
            If _Impayes IsNot Nothing Then
                Call CursorSetHourglass()
                Call StatusSetInfo(FormIcons.Imprime, "Impression des factures impayées en cours ...")

                Dim org As OrganismeCollection
                ' Offers a single group entry, keyed "X_ELE", that bundles the four organisms
                ' fetched by code below.
                Dim listeOrganismes As New StringComboItemCollection
                org = OrganismeCollection.NewInstance
                org.Add(Organisme.GetOrganisme("CAIAE"))
                org.Add(Organisme.GetOrganisme("CARAE"))
                org.Add(Organisme.GetOrganisme("CRAEL"))
                org.Add(Organisme.GetOrganisme("EDE67"))
                listeOrganismes.Add("X_ELE", "Elevage uniquement (CAIA + CARA + CRA + CA67)", org)

                Select Case _Mode
                    Case ModeSuiviImpayeTiers.ControleLaitier
                        nomEtat = "Impression des listes d'impayés"
                        modele = ModeleListeFactureImpaye.ControleLaitier
                    Case ModeSuiviImpayeTiers.IpgFlagPasseport
                        nomEtat = "Impression des listes d'impayés IPG/CPB"
                        modele = ModeleListeFactureImpaye.IpgFlagPasseport
                    Case Else
                        Throw New InvalidOperationException("Le mode '{0}' n'est pas pris en charge dans cette fenêtre.".ToFormatInvariant(_Mode))
                End Select

                ' The Using block disposes the dialog once it closes; the status and cursor are
                ' restored only after that.
                Using dForm As New PrintEtatFactureImpayeGroupeTiers(Services)
                    dForm.Init(_ImpayesFiltre, listeOrganismes, nomEtat, modele)
                    dForm.ShowDialog(InitialFormPosition.CenterOwner, Me)
                End Using

                Call ResetAllStatusInfo()
                Call CursorSetDefaut()
            End If
        End Sub

        Private Sub btnViewDetail_Click(sender As Object, e As EventArgs) Handles btnViewDetail.Click
            VisuImpaye()
        End Sub

        ''' <summary>
        ''' Double-click and the detail button share VisuImpaye, which acts on the binding source's
        ''' current row.
        ''' </summary>
        Private Sub dGrid_Impayes_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dGrid_Impayes.DoubleClick
            VisuImpaye()
        End Sub

        ''' <summary>
        ''' A check box edit normally reaches the bound item only when the cell loses focus.
        ''' Committing at once lets the selection count and print button follow each click, and
        ''' ResetCurrentItem repaints the row from the item.
        ''' </summary>
        Private Sub dGrid_Impayes_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dGrid_Impayes.CurrentCellDirtyStateChanged
            With CType(sender, DataGridView)
                If TypeOf .CurrentCell Is DataGridViewCheckBoxCell Then
                    Call dGrid_Impayes.CommitEdit(DataGridViewDataErrorContexts.Commit)

                    Call CompteElements()

                    dBindImpayes.ResetCurrentItem()
                End If
            End With
        End Sub

        Private Sub dGrid_Impayes_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles dGrid_Impayes.DataError
            ' Only formatting errors raised while drawing are cancelled; errors in other contexts
            ' are left untouched.
            If e.Context = DataGridViewDataErrorContexts.Display Then
                e.Cancel = True
            End If
        End Sub

        Private Sub MultiSel_Liste_SelectAll(sender As Object, e As EventArgs) Handles MultiSel_Liste.SelectAll
            ' Select all and select none act on the filtered subset only, so rows hidden by a
            ' filter keep their selection state.
            _ImpayesFiltre.SelectAll()

            Call CompteElements()
        End Sub

        Private Sub MultiSel_Liste_SelectNone(sender As Object, e As EventArgs) Handles MultiSel_Liste.SelectNone
            _ImpayesFiltre.SelectNone()

            Call CompteElements()
        End Sub

        Private Sub ctlComptabilite_ComptabiliteChanged(sender As Object, e As EventArgs) Handles ctlComptabilite.ComptabiliteChanged
            ' The date of the last refresh of remaining balances depends on the chosen accounting,
            ' so it is recomputed on each change.
            MajInfoRestes()
        End Sub

        Private Sub ckBovins_CheckedChanged(sender As Object, e As EventArgs) Handles ckBovins.CheckedChanged
            ' Each filter check box rebuilds the filtered view; before any search FilterView just
            ' keeps the empty typed source.
            FilterView()
        End Sub

        Private Sub ckOvins_CheckedChanged(sender As Object, e As EventArgs) Handles ckOvins.CheckedChanged
            FilterView()
        End Sub

        Private Sub ckCaprins_CheckedChanged(sender As Object, e As EventArgs) Handles ckCaprins.CheckedChanged
            FilterView()
        End Sub

        Private Sub ckPorcins_CheckedChanged(sender As Object, e As EventArgs) Handles ckPorcins.CheckedChanged
            FilterView()
        End Sub

        Private Sub ckVolaille_CheckedChanged(sender As Object, e As EventArgs) Handles ckVolaille.CheckedChanged
            FilterView()
        End Sub

        Private Sub ckFlagPasseport_CheckedChanged(sender As Object, e As EventArgs) Handles ckFlagPasseport.CheckedChanged
            FilterView()
        End Sub

#End Region 'Form events

#Region "Misc. methods"

        Private Sub ResetData()
            ' Binding to the item type instead of a list keeps the column layout with no rows.
            dBindImpayes.DataSource = GetType(SuiviImpaye)

            _Impayes = Nothing
            _ImpayesFiltre = Nothing

            dBindImpayes.ResetBindings(False)
        End Sub

        Protected Overrides Sub OnCompteElements(e As EventArgs)
            MyBase.OnCompteElements(e)

            ' Empty or missing subset: zero counts, and both print and detail are disabled.
            If _ImpayesFiltre Is Nothing OrElse _ImpayesFiltre.Count = 0 Then
                Call StatusSetInfo(FormIcons.Information, "{2}Nb élevages : {0} - Nb élevages sélectionnés : {1}", 0, 0, "")

                btnPrintListeFactImpaye.Enabled = False
                btnViewDetail.Enabled = False

                MultiSel_Liste.LinkedElementsCount = 0
            Else
                ' The "[Filtré] " prefix, placed in slot {2}, appears only when the filters
                ' removed rows. Example: 40 loaded, 12 kept, 3 selected gives "[Filtré] Nb
                ' élevages : 12 - Nb élevages sélectionnés : 3".
                If _ImpayesFiltre.Count = _Impayes.Count Then
                    Call StatusSetInfo(FormIcons.Information, "{2}Nb élevages : {0} - Nb élevages sélectionnés : {1}", _ImpayesFiltre.Count, _ImpayesFiltre.NombreTotalSelectionne, "")
                Else
                    Call StatusSetInfo(FormIcons.Information, "{2}Nb élevages : {0} - Nb élevages sélectionnés : {1}", _ImpayesFiltre.Count, _ImpayesFiltre.NombreTotalSelectionne, "[Filtré] ")
                End If

                ' Printing needs at least one selected row; the detail button only needs a current
                ' row to exist.
                btnPrintListeFactImpaye.Enabled = _ImpayesFiltre.NombreTotalSelectionne > 0
                btnViewDetail.Enabled = True

                MultiSel_Liste.LinkedElementsCount = _ImpayesFiltre.Count
            End If

            MajInfoRestes()
        End Sub

        Private Sub LoadImpayesCL()
            Dim nbMois As Decimal

            ' The months value is read from the numeric box and passed as Decimal to the loader.
            nbMois = txtNbMoisRech.Value

            _Impayes = SuiviImpayeCollection.LoadCL(nbMois, AddressOf Me.HandleBaseFormEvents)
            ' New results start with nothing selected; FilterView then builds the bound subset and
            ' refreshes the counters.
            _Impayes.SelectNone()
            FilterView()

            dBindImpayes.ResetBindings(False)
        End Sub

        Private Sub LoadImpayesFlagPasseport()
            Dim dtMax As Date

            dtMax = txtDtMaxRech.Value

            ' Unlike the dairy load, the hourglass is set only after the query returns, for the
            ' selection and filtering work.
            _Impayes = SuiviImpayeCollection.LoadIpg(dtMax, AddressOf Me.HandleBaseFormEvents)

            Call CursorSetHourglass()
            _Impayes.SelectNone()
            FilterView()

            dBindImpayes.ResetBindings(False)

            Call CursorSetDefaut()
        End Sub

        Private Sub MajInfoRestes()
            Dim comptabilite As Comptabilite
            Dim dernierSync As Date
            Dim utilisateur As String

            comptabilite = ctlComptabilite.Comptabilite
            ' The last-update fields only show for an accounting where EstComptabiliteCAAlsace is
            ' true; with no accounting they stay hidden.
            If comptabilite Is Nothing OrElse Not comptabilite.EstComptabiliteCAAlsace Then
                txtDtDernMajRestes.Visible = False
                txtUserMajRestes.Visible = False
            Else
                txtDtDernMajRestes.Visible = True
                txtUserMajRestes.Visible = True

                dernierSync = comptabilite.GetLastSyncDate("MUSE")
                utilisateur = comptabilite.GetLastSyncUser("MUSE")

                ' Date.MinValue is treated as "never synchronized" and shown as N/A for both date
                ' and user.
                If dernierSync = Date.MinValue Then
                    txtDtDernMajRestes.Text = "N/A"
                    txtUserMajRestes.Text = "N/A"
                Else
                    txtDtDernMajRestes.Text = dernierSync.ToShortDateString() & " " & dernierSync.ToShortTimeString()
                    txtUserMajRestes.Text = utilisateur
                End If
            End If
        End Sub

        Private Sub VisuImpaye()
            Dim impaye As SuiviImpaye

            ' Nothing when the grid has no current row, in which case no form opens; the mode is
            ' passed so the detail form matches this screen.
            impaye = dBindImpayes.Current
            If Not impaye Is Nothing Then
                Using dForm As New DetailImpayeTiers(Services, _FMajLoader)
                    dForm.Init(impaye, _Mode)
                    dForm.ShowDialog(InitialFormPosition.CenterOwner, Me)
                End Using
            End If
        End Sub

        Private Sub FilterView()
            If _Impayes Is Nothing Then
                dBindImpayes.DataSource = GetType(SuiviImpaye)
                _ImpayesFiltre = Nothing
            Else
                Dim listeImpayes As List(Of SuiviImpaye)

                ' Filters combine with AND: each checked box narrows the previous result. Example:
                ' with Bovins and FlagPasseport checked, only rows with both flags true remain;
                ' with none checked, every loaded row is kept.
                listeImpayes = New List(Of SuiviImpaye)(_Impayes)

                If ckBovins.Checked Then
                    listeImpayes = New List(Of SuiviImpaye)(listeImpayes.Where(Function(i) i.EstActifBovins))
                End If

                If ckOvins.Checked Then
                    listeImpayes = New List(Of SuiviImpaye)(listeImpayes.Where(Function(i) i.EstActifOvins))
                End If

                If ckCaprins.Checked Then
                    listeImpayes = New List(Of SuiviImpaye)(listeImpayes.Where(Function(i) i.EstActifCaprins))
                End If

                If ckPorcins.Checked Then
                    listeImpayes = New List(Of SuiviImpaye)(listeImpayes.Where(Function(i) i.EstActifPorcins))
                End If

                If ckVolaille.Checked Then
                    listeImpayes = New List(Of SuiviImpaye)(listeImpayes.Where(Function(i) i.EstActifVolailleLapin))
                End If

                If ckFlagPasseport.Checked Then
                    listeImpayes = New List(Of SuiviImpaye)(listeImpayes.Where(Function(i) i.FlagPasseport))
                End If

                ' on recrée une list SANS documents référencés
                _ImpayesFiltre = SuiviImpayeCollection.NewInstance(listeImpayes)
                ' The position is reset before the source is swapped so the grid starts on the
                ' first row of the new subset.
                dBindImpayes.Position = 0
                dBindImpayes.DataSource = _ImpayesFiltre

                ' The counters are refreshed only in this branch; with no data the empty state was
                ' already set by ResetData.
                Call CompteElements()
            End If
        End Sub

#End Region 'Misc. methods

#Region "Overridden methods"

        ''' <summary>
        ''' Status messages for the query phases: searching while the query runs, then loading once
        ''' it has returned.
        ''' </summary>
        Protected Overrides Sub BeginExecQueryAction(e As BeginExecQueryEventArgs)
            MyBase.BeginExecQueryAction(e)

            Call CursorSetHourglass()
            Call StatusSetInfo(FormIcons.Loupe, "Recherche des impayés ...")
        End Sub

        Protected Overrides Sub EndExecQueryAction(e As EndExecQueryEventArgs)
            MyBase.EndExecQueryAction(e)

            Call StatusSetInfo(FormIcons.Import, "Chargement des impayés ...")
        End Sub

#End Region 'Overridden methods

    End Class
End Namespace
