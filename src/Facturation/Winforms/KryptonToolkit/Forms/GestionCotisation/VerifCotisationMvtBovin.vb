' Lets the user check cotisations and switch movement billing on or off for each one. Picking a
' year, an organisme and a species (only the "BO" reference is offered) loads the cotisation
' types, and choosing a type enables the three movement filters and the search button. A search
' turns the filter controls into three TriState values, binds the cotisations it loads to
' dBindCotisations and rebuilds the grid's context menu. The two menu commands set
' AvecFactMouvements on the selected cotisation and save it, while a double-click opens
' MajCotisation, whose update event writes the edited object back into the loaded collection.
' _IsDataLoading stops menu refreshes while the binding source is being swapped.
Imports GallaTor
Imports GallaTor.Data
Imports GallaTor.Extensions
Imports GallaTor.Objets
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.Containers
Imports GallaTor.Objets.References
Imports GallaTor.Objets.SqlServer.Specialized
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Windows.Interop
Imports GallaTor.Winforms.Core
Imports GallaTor.Winforms.KryptonToolkit.Config
Imports GallaTor.Winforms.KryptonToolkit.Forms
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Objets.DictionarySpecialized
Imports Lordaren.Winforms.KryptonToolkit.Controls
Imports Krypton.Toolkit
Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Public NotInheritable Class VerifCotisationMvtBovin
    Inherits BaseForm


    Public Sub New(services As IServiceProvider)
        MyBase.New(services)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Cleared here so that CurrentChanged events raised by the binding source refresh the
        ' context menu from the start.
        _IsDataLoading = False
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    Private Sub For_FormLoaded(sender As Object, e As EventArgs) Handles Me.FormLoaded
        ' Fills the type combo from the current year, organisme and species; the same reload also
        ' runs whenever any of those three values changes.
        LoadTypeCotisation()
    End Sub

    Private Sub For_Load(sender As Object, e As EventArgs) Handles Me.Load
        ctlAnnee.FillAnnees(2004)

        Dim dicEspeces As CotisationEspeceDictionary = CotisationEspeceDictionary.NewInstance
        Dim lstRefDivers As New RefDiversComboItemCollection
        ' Only references whose ValRef is "BO" are kept, so any other species in the dictionary
        ' never reaches the combo.
        For Each ref As RefFacturationDivers In RefFacturationDiversCollection.NewInstance(dicEspeces.Values)
            If ref.ValRef = "BO" Then
                lstRefDivers.Add(ref)
            End If
        Next
        cmbEspece.Initialize(lstRefDivers)
    End Sub

    Private Sub dGridCotisations_DoubleClick(sender As Object, e As EventArgs) Handles dGridCotisations.DoubleClick
        CursorSetHourglass()
        ' With no current row nothing opens, and the cursor is still reset afterwards.
        Dim objCot As Cotisation = TryCast(dBindCotisations.Current, Cotisation)
        If objCot IsNot Nothing Then
            Using frmMaj As New MajCotisation(Services)
                ' The handler is attached only while the modal dialog runs and is removed before
                ' disposal, so each save made in MajCotisation is pushed into _CotExtraites as it
                ' happens.
                AddHandler frmMaj.CotisationUpdated, AddressOf MajCotisation_CotisationUpdated

                frmMaj.Init(objCot)
                frmMaj.ShowDialog(InitialFormPosition.CenteredOnOwnerForm, Me)

                RemoveHandler frmMaj.CotisationUpdated, AddressOf MajCotisation_CotisationUpdated
            End Using
        End If
        CursorSetDefaut()
    End Sub

    Private Sub Btn_Fermer_Click(sender As Object, e As EventArgs) Handles Btn_Fermer.Click
        Me.Close()
    End Sub

    Private Sub Btn_Rechercher_Click(sender As Object, e As EventArgs) Handles Btn_Rechercher.Click
        CursorSetHourglass()
        LoadFacturesExtraites()
        ' Each search rebuilds the context menu, attaching the two movement commands to the
        ' freshly bound grid.
        ResetMenuContextuel()
        CursorSetDefaut()
    End Sub

    Private Sub cdFactMvt_Execute(sender As Object, e As EventArgs) Handles cdFactMvt.Execute
        ToggleFactMvt(True)
    End Sub

    Private Sub cdNoFactMvt_Execute(sender As Object, e As EventArgs) Handles cdNoFactMvt.Execute
        ToggleFactMvt(False)
    End Sub

    ''' <summary>
    ''' bRemise True asks for movement billing. Nothing happens when no row is selected or when the
    ''' flag already has the requested value.
    ''' </summary>
    Private Sub ToggleFactMvt(bRemise As Boolean)

        If SelectedCotisation Is Nothing = False Then
            With SelectedCotisation
                If .AvecFactMouvements <> bRemise Then

                    If bRemise Then
                        ' Billing is refused when there are no paper movements, which matches the
                        ' rule that enables cdFactMvt. For example, NombreMouvementPapier = 0
                        ' exits with no change and no save.
                        If .NombreMouvementPapier = 0 Then Exit Sub
                        .AvecFactMouvements = True
                    Else
                        .AvecFactMouvements = False
                    End If

                    ' The row is redrawn and the commands are re-evaluated only when the save
                    ' reports success.
                    If .SaveToDatabase Then
                        dBindCotisations.ResetCurrentItem()
                        MajMenuContextuel()
                    End If
                End If
            End With
        End If
    End Sub

    Private Sub cmbEspece_ValueChanged(sender As Object, e As EventArgs) Handles cmbEspece.ValueChanged
        LoadTypeCotisation()
    End Sub


    Private Sub cmbTypeCotisation_ValueChanged(sender As Object, e As EventArgs) Handles cmbTypeCotisation.ValueChanged
        ' Binding to a type instead of a list empties the grid whenever the cotisation type
        ' changes, so rows from an earlier type are never shown under the new one.
        dBindCotisations.DataSource = GetType(CotisationBovineForVerif)
        MajAffiche()
    End Sub

    Private Sub dBindCotisations_CurrentChanged(sender As Object, e As EventArgs) Handles dBindCotisations.CurrentChanged
        ' LoadFacturesExtraites swaps the data source twice. The flag skips those intermediate
        ' events, and that method then calls MajMenuContextuel once.
        If _IsDataLoading = False Then
            MajMenuContextuel()
        End If
    End Sub

    Private Sub ctlAnnee_AnneeChanged(sender As Object, e As EventArgs) Handles ctlAnnee.AnneeChanged
        LoadTypeCotisation()
    End Sub

    Private Sub ctlOrganisme_OrganismeChanged(sender As Object, e As EventArgs) Handles ctlOrganisme.OrganismeChanged
        LoadTypeCotisation()
    End Sub

    Private Sub ckFactMvt_CheckedChanged(sender As Object, e As EventArgs) Handles ckFactMvt.CheckedChanged
        MajAffiche()
    End Sub

    Private Sub ckMvtPapier_CheckedChanged(sender As Object, e As EventArgs) Handles ckMvtPapier.CheckedChanged
        MajAffiche()
    End Sub

    Private Sub ckMvtElec_CheckedChanged(sender As Object, e As EventArgs) Handles ckMvtElec.CheckedChanged
        MajAffiche()
    End Sub

#Region "Objet"
#Region "Properties"
    Private ReadOnly Property SelectedCotisation As Cotisation
        Get
            ' Returns Nothing when the binding source has no current item.
            Return DirectCast(dBindCotisations.Current, Cotisation)
        End Get
    End Property
#End Region
#Region "Events at Object level"
#End Region
#Region "Methods"
    Private Sub MajAffiche()
        Dim objTypeCotisation As TypeCotisation = CType(cmbTypeCotisation.SelectedModel, TypeCotisation)
        ' With no type selected, or a type that does not bill movements, every filter and the
        ' search button are disabled. Otherwise each checkbox is enabled and its Yes/No pair
        ' follows that checkbox.
        If objTypeCotisation Is Nothing OrElse objTypeCotisation.AvecFactMouvements = False Then
            ckFactMvt.Enabled = False
            rdFactMvt_Yes.Enabled = False
            rdFactMvt_No.Enabled = False

            ckMvtPapier.Enabled = False
            rdMvtPapier_Yes.Enabled = False
            rdMvtPapier_No.Enabled = False

            ckMvtElec.Enabled = False
            rdMvtElec_Yes.Enabled = False
            rdMvtElec_No.Enabled = False

            Btn_Rechercher.Enabled = False
        Else
            ckFactMvt.Enabled = True
            rdFactMvt_Yes.Enabled = ckFactMvt.Checked
            rdFactMvt_No.Enabled = ckFactMvt.Checked

            ckMvtPapier.Enabled = True
            rdMvtPapier_Yes.Enabled = ckMvtPapier.Checked
            rdMvtPapier_No.Enabled = ckMvtPapier.Checked

            ckMvtElec.Enabled = True
            rdMvtElec_Yes.Enabled = ckMvtElec.Checked
            rdMvtElec_No.Enabled = ckMvtElec.Checked

            Btn_Rechercher.Enabled = True
        End If
        ' The recount runs on every call, so the status bar and the header stay in step with the
        ' binding source.
        CompteElements()
    End Sub

    Private Shared Function CreateMenuItem(command As KryptonCommand) As KryptonContextMenuItem
        If command Is Nothing Then Throw New ArgumentNullException(NameOf(command))

        Dim itm As New KryptonContextMenuItem(command.Text)
        ' Linking the command means the item takes its text from the command, and enabling or
        ' disabling cdFactMvt/cdNoFactMvt in MajMenuContextuel applies to the menu item.
        itm.KryptonCommand = command
        Return itm
    End Function

    Private Sub ResetMenuContextuel()
        ' The grid menu is reset first, then the heading and both commands are added again.
        dGridCotisations.ResetMenuContextuel()

        Dim lst As New KryptonContextMenuItems
        Dim itm1 As KryptonContextMenuItem = CreateMenuItem(cdFactMvt)
        Dim itm2 As KryptonContextMenuItem = CreateMenuItem(cdNoFactMvt)
        lst.Items.Add(itm1)
        lst.Items.Add(itm2)

        dGridCotisations.ContextAddHeading("Facturation des mouvements")
        dGridCotisations.ContextAddMenuItems(lst)
    End Sub

    Private Sub MajMenuContextuel()
        Dim objCot As Cotisation = SelectedCotisation
        If objCot Is Nothing Then
            cdFactMvt.Enabled = False
            cdNoFactMvt.Enabled = False
        Else
            ' For example, a flag of False with 3 paper movements enables only cdFactMvt, while
            ' False with 0 movements leaves both commands disabled.
            cdFactMvt.Enabled = objCot.AvecFactMouvements = False And objCot.NombreMouvementPapier > 0
            cdNoFactMvt.Enabled = objCot.AvecFactMouvements = True
        End If
    End Sub
    Private Sub LoadTypeCotisation()
        ' The type combo is filled only when year, organisme and species are all set and at least
        ' one type comes back; every other path falls through to Clear.
        If ctlAnnee.Annee IsNot Nothing AndAlso ctlOrganisme.Organisme IsNot Nothing Then
            Dim objEspece As RefFacturationDivers = TryCast(cmbEspece.SelectedModel, RefFacturationDivers)
            If objEspece IsNot Nothing Then
                Dim lstTypes As New IntegerComboItemCollection
                For Each objTypeCot As TypeCotisation In TypeCotisationCollection.Load(objEspece.ValRef, ctlAnnee.Annee.ToOldAnnee, ctlOrganisme.Organisme)
                    ' Each item is keyed by IdTypeCotisation and carries the TypeCotisation
                    ' itself, which SelectedModel later returns to MajAffiche and
                    ' LoadFacturesExtraites.
                    lstTypes.Add(objTypeCot.IdTypeCotisation, objTypeCot.Libelle, objTypeCot)
                Next
                If lstTypes IsNot Nothing AndAlso lstTypes.Count <> 0 Then
                    cmbTypeCotisation.Initialize(lstTypes)
                    MajAffiche()
                    Exit Sub
                End If
            End If
        End If

        ' After the clear, MajAffiche finds no type and disables the filters and the search
        ' button.
        cmbTypeCotisation.Clear()
        MajAffiche()
    End Sub
    Private Sub LoadFacturesExtraites()
        Dim objTypeCotisation As TypeCotisation = TryCast(cmbTypeCotisation.SelectedModel, TypeCotisation)
        If objTypeCotisation Is Nothing Then Exit Sub

        ' Each filter maps an unchecked box to ALL, and a checked box to TRUE if Yes is checked or
        ' FALSE otherwise. For example, ckMvtPapier checked with rdMvtPapier_No checked gives
        ' FALSE.
        Dim triFactMvt As TriState
        If ckFactMvt.Checked Then
            triFactMvt = If(rdFactMvt_Yes.Checked, TriState.TRUE, TriState.FALSE)
        Else
            triFactMvt = TriState.ALL
        End If

        Dim triMvtPapier As TriState
        If ckMvtPapier.Checked Then
            triMvtPapier = If(rdMvtPapier_Yes.Checked, TriState.TRUE, TriState.FALSE)
        Else
            triMvtPapier = TriState.ALL
        End If

        Dim triMvtElectronique As TriState
        If ckMvtElec.Checked Then
            triMvtElectronique = If(rdMvtElec_Yes.Checked, TriState.TRUE, TriState.FALSE)
        Else
            triMvtElectronique = TriState.ALL
        End If

        _IsDataLoading = True
        ' The grid is emptied before loading, so if the loader returns Nothing it stays empty
        ' instead of keeping the previous results.
        dBindCotisations.DataSource = GetType(Cotisation)
        ' The second filter is always ALL. HandleBaseFormEvents is handed to the loader as its
        ' callback.
        _CotExtraites = CotisationCollection.LoadForVerif(objTypeCotisation, TriState.ALL, triFactMvt, triMvtPapier, triMvtElectronique, AddressOf HandleBaseFormEvents)
        If _CotExtraites IsNot Nothing Then dBindCotisations.DataSource = _CotExtraites
        _IsDataLoading = False

        CompteElements()
        MajMenuContextuel()
    End Sub
#End Region
#End Region


    ''' <summary>
    ''' Holds the results of the last search; it stays Nothing until a search has run, and until
    ''' then update events from MajCotisation are ignored.
    ''' </summary>
    Private _CotExtraites As CotisationCollection
    Private _IsDataLoading As Boolean

#Region "En cours de traitement"
    Protected Overrides Sub OnCompteElements(e As EventArgs)
        MyBase.OnCompteElements(e)

        ' The same count appears in the status bar and in the grid header.
        StatusSetInfo(FormIcons.Information, "Nb cotisations : {0}".ToFormatInvariant(dBindCotisations.Count))
        hgrCotisations.ValuesPrimary.Description = "Nb : {0}".ToFormatInvariant(dBindCotisations.Count)
    End Sub

    Protected Overrides Sub BeginExecQueryAction(e As BeginExecQueryEventArgs)
        MyBase.BeginExecQueryAction(e)
        StatusSetInfo(FormIcons.Loupe, "Recherche des cotisations ...", True)
    End Sub

    Protected Overrides Sub BeginLoadDataAction(e As BeginLoadDataEventArgs)
        MyBase.BeginLoadDataAction(e)
        StatusSetInfo(FormIcons.Import, "Chargement des cotisations ...", True)
    End Sub

    Private Sub MajCotisation_CotisationUpdated(sender As Object, e As CotisationUpdatedEventArgs)
        ' Only MiseAJour changes anything: it replaces the item with the same ObjectId. If no item
        ' matches, the method exits without recounting; every other action only recounts.
        If _CotExtraites Is Nothing = False AndAlso e.CurrentCotisation Is Nothing = False Then
            Dim index As Integer = _CotExtraites.FindObjectIndexByGuid(e.CurrentCotisation.ObjectId)
            Select Case e.Action
                Case ActionRealiseSurObjet.Ajout
                Case ActionRealiseSurObjet.MiseAJour
                    If index = -1 Then Exit Sub
                    _CotExtraites(index) = e.CurrentCotisation
                Case ActionRealiseSurObjet.MiseAJourCollection
                Case ActionRealiseSurObjet.MiseATrue
                Case ActionRealiseSurObjet.MiseAFalse
            End Select

            CompteElements()
        End If
    End Sub
#End Region
End Class
End Namespace
