' Form that lets the user choose a year, organisme, espece and type of cotisation, search the
' matching invoices, tick some of them and set or remove their billing dates. Year, organisme and
' espece changes rebuild the type list through LoadTypeCotisation. Type, departement and category
' changes drop loaded results through ResetDataSource. The search button fills _Factures and binds
' it to dBindFactures. Each of these paths ends in CompteElements, whose override refreshes
' counts, buttons and, via MajAffiche, the search button and date pickers.
Imports GallaTor.Data
Imports GallaTor.Objets
Imports GallaTor.Objets.References
Imports GallaTor.UI
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Objets.DictionarySpecialized
Imports GallaTor.Objets.Core

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation

Public NotInheritable Class MiseFacturationCotisation
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm


    ''' <summary>
    ''' Invoices from the last search. It is Nothing until a search runs and is set back to Nothing
    ''' whenever a filter feeding the search changes, so the grid never shows results for an
    ''' outdated filter.
    ''' </summary>
    Private _Factures As FactureCollection

    Public Sub New(service As IServiceProvider)
        MyBase.New(service)
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Builds the type list from whatever year, organisme and espece are selected when the base
    ''' form raises FormLoaded.
    ''' </summary>
    Private Sub For_FormLoaded(sender As Object, e As System.EventArgs) Handles Me.FormLoaded
        LoadTypeCotisation()
    End Sub

    Private Sub For_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ctlAnnee.FillAnnees(2004)
        Dim ListeEspeces = CotisationEspeceDictionary.NewInstance
        Dim ListeEspecesComboBox As New RefDiversComboItemCollection
        ' The dictionary values are wrapped in a reference collection so each entry can be added
        ' to the combo's item collection.
        For Each Espece As RefFacturationDivers In RefFacturationDiversCollection.NewInstance(ListeEspeces.Values)
            ListeEspecesComboBox.Add(Espece)
        Next
        cmbEspece.Initialize(ListeEspecesComboBox)

        ' Defaults to today for the billing date and one month later for the limit. AddMonths
        ' clamps to month end, so the 31st followed by a 30-day month gives the 30th.
        txtDtMiseEnFact.Value = DateTime.Now.Date
        txtDtLimite.Value = DateTime.Now.Date.AddMonths(1)
    End Sub

    Private Sub cmbEspece_ValueChanged(sender As Object, e As System.EventArgs) Handles cmbEspece.ValueChanged
        LoadTypeCotisation()
    End Sub

    Private Sub cmbTypeCotisation_ValueChanged(sender As Object, e As System.EventArgs) Handles cmbTypeCotisation.ValueChanged
        ' SelectedModel is the TypeCotisation stored as the third argument when LoadTypeCotisation
        ' built the items.
        Dim Cotisation As TypeCotisation = cmbTypeCotisation.SelectedModel
        If Cotisation Is Nothing Then
            ctlDepartement.Clear()
        Else
            ctlDepartement.InitializeFromZone(Cotisation.DepartementSelectionEnum)
        End If
        ' Any loaded invoices belong to the previous type, so they are dropped.
        ResetDataSource()
    End Sub

    Private Sub dGridFactures_CurrentCellDirtyStateChanged(sender As Object, e As System.EventArgs) Handles dGridFactures.CurrentCellDirtyStateChanged
        ' A check-box edit otherwise stays pending until the cell loses focus. Committing at once
        ' updates the invoice's selection, so the count and buttons follow each tick immediately.
        If TypeOf (CType(sender, GallaTor.Winforms.KryptonToolkit.Controls.DataGridView).CurrentCell) Is DataGridViewCheckBoxCell Then
            dGridFactures.CommitEdit(DataGridViewDataErrorContexts.Commit)
            CompteElements()
            dBindFactures.ResetCurrentItem()
        End If

    End Sub


    Private Sub Btn_Fermer_Click(sender As Object, e As System.EventArgs) Handles Btn_Fermer.Click
        Me.Close()
    End Sub

    Private Sub Btn_Rechercher_Click(sender As Object, e As System.EventArgs) Handles Btn_Rechercher.Click
        LoadFactures()
    End Sub

    Private Sub MultiSelectCotisations_SelectAll(sender As Object, e As System.EventArgs) Handles MultiSelectCotisations.SelectAll
        If _Factures IsNot Nothing Then
            ' Selection changes act on the collection directly, so the grid is redrawn rather than
            ' rebound.
            _Factures.SelectAll()
            dGridFactures.Refresh()
            CompteElements()
        End If
    End Sub

    Private Sub MultiSelectCotisations_SelectNone(sender As Object, e As System.EventArgs) Handles MultiSelectCotisations.SelectNone
        If _Factures IsNot Nothing Then
            _Factures.SelectNone()
            dGridFactures.Refresh()
            CompteElements()
        End If
    End Sub

    Private Sub Btn_MettreEnFact_Click(sender As Object, e As System.EventArgs) Handles Btn_MettreEnFact.Click
        MajMiseEnFacturation(DateOnly.FromDateTime(txtDtMiseEnFact.Value), DateOnly.FromDateTime(txtDtLimite.Value))
    End Sub

    Private Sub Btn_OterMiseEnFact_Click(sender As Object, e As System.EventArgs) Handles Btn_OterMiseEnFact.Click
        ' Nothing becomes the default DateOnly value, which MajMiseEnFacturation tests to take the
        ' removal branch.
        MajMiseEnFacturation(Nothing, Nothing)
    End Sub

    Private Sub Ck_Categorie_CheckedChanged(sender As Object, e As System.EventArgs) Handles ckElevCPL.CheckedChanged, ckElevCPLV.CheckedChanged, ckElevCPV.CheckedChanged, ckElevHCP.CheckedChanged
        ' Ignores check changes raised before the form has finished loading.
        If Loaded Then
            ResetDataSource()
        End If
    End Sub

    Private Sub ctlAnnee_AnneeChanged(sender As Object, e As System.EventArgs) Handles ctlAnnee.AnneeChanged
        LoadTypeCotisation()
    End Sub

    Private Sub ctlOrganisme_OrganismeChanged(sender As Object, e As System.EventArgs) Handles ctlOrganisme.OrganismeChanged
        LoadTypeCotisation()
    End Sub

    Private Sub ctlDepartement_DepartementChanged(sender As Object, e As System.EventArgs) Handles ctlDepartement.DepartementChanged
        ResetDataSource()
    End Sub

    Private Sub ResetDataSource()
        _Factures = Nothing
        ' Binding to the Facture type rather than Nothing leaves the grid with zero rows but keeps
        ' the column schema.
        dBindFactures.DataSource = GetType(Facture)
        CompteElements()
    End Sub

    Private Sub MajAffiche()

        Dim FactureDiverEspece As RefFacturationDivers = CType(cmbEspece.SelectedModel, RefFacturationDivers)
        Dim TypeCotisation As TypeCotisation = cmbTypeCotisation.SelectedModel

        ' For espece "BO" the category panel is shown, and searching needs at least one of the
        ' four category boxes as well as a type. Other especes need only a type.
        If FactureDiverEspece IsNot Nothing AndAlso FactureDiverEspece.ValRef = "BO" Then
            panCategorieBovin.Visible = True
            Btn_Rechercher.Enabled = (ckElevHCP.Checked Or ckElevCPL.Checked Or ckElevCPV.Checked Or ckElevCPLV.Checked) AndAlso TypeCotisation IsNot Nothing
        Else
            panCategorieBovin.Visible = False
            Btn_Rechercher.Enabled = (TypeCotisation IsNot Nothing)
        End If

        ' Dates can be edited only after a search returned at least one invoice.
        If _Factures Is Nothing OrElse _Factures.Count = 0 Then
            txtDtMiseEnFact.DateEnabled = False
            txtDtLimite.DateEnabled = False
        Else
            txtDtMiseEnFact.DateEnabled = True
            txtDtLimite.DateEnabled = True
        End If

    End Sub

    Private Sub LoadTypeCotisation()

        ' Types cannot be queried without both year and organisme, so the list is emptied.
        If ctlAnnee.Annee Is Nothing OrElse ctlOrganisme.Organisme Is Nothing Then
            cmbTypeCotisation.Clear()
            CompteElements()
            Return
        End If

        Dim Espece As RefFacturationDivers = TryCast(cmbEspece.SelectedModel, RefFacturationDivers)

        If Espece IsNot Nothing Then

            Dim ListeTypeCotisations As New IntegerComboItemCollection

            ' Each item is keyed by IdTypeCotisation, shown with Libelle and carries the
            ' TypeCotisation itself.
            For Each Cotisation As TypeCotisation In TypeCotisationCollection.Load(Espece.ValRef, ctlAnnee.Annee.ToOldAnnee, ctlOrganisme.Organisme)
                ListeTypeCotisations.Add(Cotisation.IdTypeCotisation, Cotisation.Libelle, Cotisation)
            Next

            ' An empty result falls through to the same clearing as a missing espece.
            If ListeTypeCotisations IsNot Nothing AndAlso ListeTypeCotisations.Count <> 0 Then
                cmbTypeCotisation.Initialize(ListeTypeCotisations)
                CompteElements()
                Return
            End If
        End If

        cmbTypeCotisation.Clear()
        CompteElements()

    End Sub

    Private Sub LoadFactures()

        Dim Cotisation As TypeCotisation = cmbTypeCotisation.SelectedModel
        ' The TriState flags and the four category booleans act as search filters.
        ' HandleBaseFormEvents is handed to the load as a callback.
        _Factures = FactureCollection.LoadCotisations(Cotisation, ctlDepartement.Departement, TriState.Use, TriState.True, TriState.Use, TriState.Use, ckElevHCP.Checked, ckElevCPL.Checked, ckElevCPV.Checked, ckElevCPLV.Checked, AddressOf Me.HandleBaseFormEvents)
        If _Factures Is Nothing Then
            dBindFactures.DataSource = GetType(Facture)
        Else
            ' Fresh results start unselected, so the apply and remove buttons stay disabled until
            ' rows are ticked.
            _Factures.SelectNone()
            dBindFactures.DataSource = _Factures
        End If
        CompteElements()

    End Sub

    Protected Overrides Sub OnCompteElements(e As System.EventArgs)
        MyBase.OnCompteElements(e)
        ' A count of zero covers both an empty result and the type-only source set by
        ' ResetDataSource.
        If dBindFactures.Count = 0 Then
            StatusSetInfo(FormIcons.Information, "Nb cotisations : {0}  -  Nb cotisations s�lect. : {1}", 0, 0)
            Btn_MettreEnFact.Enabled = False
            Btn_OterMiseEnFact.Enabled = False
        Else
            ' With 12 invoices loaded and 3 ticked, the status shows 12 and 3 and both buttons are
            ' enabled.
            Dim liste As FactureCollection = dBindFactures.List
            StatusSetInfo(FormIcons.Information, "Nb cotisations : {0}  -  Nb cotisations s�lect. : {1}", liste.Count, liste.NombreTotalSelectionne)
            Btn_MettreEnFact.Enabled = liste.NombreTotalSelectionne > 0
            Btn_OterMiseEnFact.Enabled = liste.NombreTotalSelectionne > 0
        End If
        MultiSelectCotisations.LinkedElementsCount = dBindFactures.Count
        ' Runs last so the search button and date pickers follow the same refresh.
        MajAffiche()
    End Sub

    Private Sub MajMiseEnFacturation(ByVal DtMiseEnFact As DateOnly, ByVal DtLimite As DateOnly)
        CursorSetHourglass()
        StatusSetInfo(FormIcons.Sablier, "Mise � jour des mises en facturation ...")
        ' The bar's maximum is the number selected, and Ihm advances only on selected invoices, so
        ' 3 of 12 selected steps it 1, 2, 3.
        ProgressBarInitialize(_Factures.NombreTotalSelectionne)
        Dim Ihm As Integer = 1
        ' One ParamCvo instance is shared by every invoice in the run.
        Dim Cvo As ParamCvo = ParamCvo.NewInstance
        For Each Facture As Facture In _Factures
            If Facture.Selected Then
                ProgressBarSetValue(Ihm)
                StatusSetInfo(FormIcons.Processing, "Mise � jour des mises en facturation ... Cheptel {0}", Facture.NumeroTiers)
                If DtMiseEnFact = Nothing Then
                    ' Only invoices whose change succeeded are unticked and saved, so failures
                    ' stay ticked. Reload runs either way so each row shows the stored state.
                    If Facture.OterMiseFacturation() Then
                        Facture.Selected = False
                        Facture.SaveToDatabase()
                    End If
                    Facture.Reload()
                Else
                    If Facture.MettreFacturation(DtMiseEnFact, DtLimite, Cvo) Then
                        Facture.Selected = False
                        Facture.SaveToDatabase()
                    End If
                    Facture.Reload()
                End If
                Ihm += 1
            End If
        Next
        ResetAllStatusInfo()
        ' Values changed in every processed row but the schema did not, hence False.
        dBindFactures.ResetBindings(False)
        CompteElements()
    End Sub

    Protected Overrides Sub BeginExecQueryAction(ByVal e As BeginExecQueryEventArgs)
        ' Shows a status message at the start of the base form's query step.
        MyBase.BeginExecQueryAction(e)
        StatusSetInfo(FormIcons.Loupe, "Recherche des cotisations ...")
    End Sub

    Protected Overrides Sub BeginLoadDataAction(ByVal e As BeginLoadDataEventArgs)
        ' Shows a status message at the start of the base form's data-loading step.
        MyBase.BeginLoadDataAction(e)
        StatusSetInfo(FormIcons.Import, "Chargement des cotisations ...")
    End Sub

End Class
End Namespace
