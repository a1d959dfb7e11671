' A Krypton form for checking the bovine cotisations of a chosen year, organisme and cotisation
' type. Changing the year, organisme or species reloads the cotisation types. Picking a type runs
' MajAffiche, which enables the filter radio buttons and shows the grid columns that the type
' supports. The search button loads the matching cotisations into dBindCotisations and rebuilds
' the grid's context menu from the checked filter. Menu commands toggle cancellation or the
' electronic-notification remise on the current row and save it, and a double-click opens
' MajCotisation, whose update event writes the edited cotisation back into the loaded collection.
Imports GallaTor
Imports GallaTor.Extensions
Imports GallaTor.Objets
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Winforms
Imports GallaTor.Winforms.Core
Imports Lordaren.Facturation.Objets
Imports Lordaren.Winforms.KryptonToolkit.Controls
Imports Krypton.Toolkit
Imports ConcDict = Lordaren.Facturation.Objets.DictionarySpecialized

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation

Public NotInheritable Class VerifCotisationEffBovin
  Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

  ''' <summary>
  ''' Holds the collection last bound to the grid. It stays Nothing until a search loads something,
  ''' and MajCotisation_CotisationUpdated checks for that before replacing items in it.
  ''' </summary>
  Private _CotExtraites As CotisationBovineForVerifCollection
  ''' <summary>
  ''' Set only while LoadFacturesExtraites swaps the grid's data source, so that the CurrentChanged
  ''' events raised meanwhile do not update the context menu commands.
  ''' </summary>
  Private _IsDataLoading As Boolean

  Public Sub New(services As IServiceProvider)
    MyBase.New(services)
    InitializeComponent()
    _IsDataLoading = False
  End Sub


  'Chargement de la liste des types d'élevage par espèces
  Private Sub For_FormLoaded(sender As Object, e As EventArgs) Handles Me.FormLoaded
    ' Runs after For_Load has filled the year and species combos, so LoadTypeCotisation can read
    ' their selections.
    LoadTypeCotisation()
  End Sub


  'Chargement des objets ComboBox
  Private Sub For_Load(sender As Object, e As EventArgs) Handles Me.Load
    ctlAnnee.FillAnnees(2004)
    Dim dcEspCotisation = ConcDict.CotisationEspeceDictionary.NewInstance
    Dim listEspece As RefDiversComboItemCollection = New RefDiversComboItemCollection
    ' Only entries whose ValRef is "BO" reach the species combo, and LoadTypeCotisation passes
    ' that ValRef on to TypeCotisationCollection.Load.
    For Each espCot As RefFacturationDivers In RefFacturationDiversCollection.NewInstance(dcEspCotisation.Values)
      If espCot.ValRef = "BO" Then listEspece.Add(espCot)
    Next
    cmbEspece.Initialize(listEspece)
  End Sub

  Private Sub dGridCotisations_DoubleClick(sender As Object, e As EventArgs) Handles dGridCotisations.DoubleClick
    CursorSetHourglass()
    Dim cot As CotisationBovineForVerif = TryCast(dBindCotisations.Current, CotisationBovineForVerif)
    If cot IsNot Nothing Then
      Using frmMajCot As New MajCotisation(Me.Services)
        ' The handler is attached only for the dialog's lifetime and detached before the Using
        ' block disposes the form.
        AddHandler frmMajCot.CotisationUpdated, AddressOf MajCotisation_CotisationUpdated
        frmMajCot.Init(cot)
        frmMajCot.ShowDialog(InitialFormPosition.ScreenCenter, Me)
        RemoveHandler frmMajCot.CotisationUpdated, AddressOf MajCotisation_CotisationUpdated
      End Using
    End If
    CursorSetDefaut()
  End Sub

  Private Sub Btn_Fermer_Click(sender As Object, e As EventArgs) Handles Btn_Fermer.Click
    Me.Close()
  End Sub

  Private Sub Btn_Rechercher_Click(sender As Object, e As EventArgs) Handles Btn_Rechercher.Click
    CursorSetHourglass()
    ' The data is loaded before the context menu is rebuilt, and the rebuild reads the radio
    ' buttons as they were checked when the search ran.
    LoadFacturesExtraites()
    ResetMenuContextuel()
    CursorSetDefaut()
  End Sub

  Private Sub cdAnnuleCotis_Execute(sender As Object, e As EventArgs) Handles cdAnnuleCotis.Execute
    ToggleAnnulationCotis(True)
  End Sub

  Private Sub cdOteAnnulationCotis_Execute(sender As Object, e As EventArgs) Handles cdOteAnnulationCotis.Execute
    ToggleAnnulationCotis(False)
  End Sub

  ''' <summary>
  ''' Returns without saving when nothing is selected or the flag already has the requested value.
  ''' Cancelling stamps the current time and a fixed motif, and undoing it resets the date to
  ''' Date.MinValue and empties the motif. The row and the menu commands are refreshed only when
  ''' SaveToDatabase reports success.
  ''' </summary>
  Private Sub ToggleAnnulationCotis(bAnnule As Boolean)
    If SelectedCotisation Is Nothing Then Return

    With SelectedCotisation
      If .FactureAnnule = bAnnule Then Return

      If bAnnule Then
        'Modification de la base
        .FactureAnnule = True
        .FactureDateAnnulation = Date.Now
        .FactureMotifAnnulation = "Plus de bovins."
      Else
        .FactureAnnule = False
        .FactureDateAnnulation = Date.MinValue
        .FactureMotifAnnulation = String.Empty
      End If

      If .SaveToDatabase Then
        'Réinit du DataGridView
        dBindCotisations.ResetCurrentItem()
        MajMenuContextuel()
      End If
    End With
  End Sub

  Private Sub cdRemise_Execute(sender As Object, e As EventArgs) Handles cdRemise.Execute
    ToggleRemiseNotifElec(True)
  End Sub

  Private Sub cdNoRemise_Execute(sender As Object, e As EventArgs) Handles cdNoRemise.Execute
    ToggleRemiseNotifElec(False)
  End Sub

  ''' <summary>
  ''' Follows the same pattern as ToggleAnnulationCotis for the AvecRemiseNotifElectronique flag: it
  ''' skips unchanged values and refreshes the row and the commands only after a successful save.
  ''' </summary>
  Private Sub ToggleRemiseNotifElec(bRemise As Boolean)
    If SelectedCotisation Is Nothing Then Return
    With SelectedCotisation
      If .AvecRemiseNotifElectronique = bRemise Then Return
      .AvecRemiseNotifElectronique = bRemise
      If .SaveToDatabase Then
        'Réinit du DataGridView
        dBindCotisations.ResetCurrentItem()
        MajMenuContextuel()
      End If
    End With
  End Sub

  Private Sub cmbEspece_ValueChanged(sender As Object, e As EventArgs) Handles cmbEspece.ValueChanged
    LoadTypeCotisation()
  End Sub

  'Changement du type de cotisation
  Private Sub cmbTypeCotisation_ValueChanged(sender As Object, e As EventArgs) Handles cmbTypeCotisation.ValueChanged
    dBindCotisations.DataSource = GetType(CotisationBovineForVerif) 'datasource réinitialisée, les colonnes du DGrid ne sont plus re-générées avec des columns obsolètes
    MajAffiche()
  End Sub

  'Changement de la ligne sélectionnée dans le DataGrid
  Private Sub dBindCotisations_CurrentChanged(sender As Object, e As EventArgs) Handles dBindCotisations.CurrentChanged
    ' Ignored during a load, because LoadFacturesExtraites calls MajMenuContextuel itself once
    ' binding is done.
    If _IsDataLoading Then Return
    MajMenuContextuel()
  End Sub

  'Changement de l'année
  Private Sub ctlAnnee_AnneeChanged(sender As Object, e As EventArgs) Handles ctlAnnee.AnneeChanged
    LoadTypeCotisation()
  End Sub

  'Changement d'organisme
  Private Sub ctlOrganisme_OrganismeChanged(sender As Object, e As EventArgs) Handles ctlOrganisme.OrganismeChanged
    LoadTypeCotisation()
  End Sub


  Private ReadOnly Property SelectedCotisation As Cotisation
    Get
      ' When no row is current this yields Nothing, which every caller checks. A non-Nothing
      ' Current of another type would make DirectCast throw.
      Return DirectCast(Me.dBindCotisations.Current, Cotisation)
    End Get
  End Property


#Region "Méthodes Privées"

  ''' <summary>
  ''' With no type selected, every filter, the optional columns and the search button are disabled.
  ''' Otherwise each optional filter is enabled according to the type. When a checked filter becomes
  ''' disabled, the check moves to the next option. Example: for a type with mode "XX", no remise
  ''' and no forfait, a checked rd_FactDiffCalc moves to rd_TxNotifElecNotEnough, then to
  ''' rd_AbonneElecSansMvtElec, then to rd_CotOK. That cascade works because of the order of the
  ''' three blocks below.
  ''' </summary>
  Private Sub MajAffiche()
    Dim typeCotis As TypeCotisation = cmbTypeCotisation.SelectedModel

    If typeCotis Is Nothing Then
      txtModeSelection.Text = String.Empty
      rd_CheptVide.Enabled = False
      rd_FactDiffCalc.Enabled = False
      rd_TxNotifElecNotEnough.Enabled = False
      rd_AbonneElecSansMvtElec.Enabled = False
      rd_CotOK.Enabled = False
      col_AvecAbonnementNotifElectronique.Visible = False
      col_AvecRemiseNotifElectronique.Visible = False
      col_TauxNotifElectronique.Visible = False
      Btn_Rechercher.Enabled = False
    Else
      txtModeSelection.Text = typeCotis.LibelleModeSelection
      rd_CheptVide.Enabled = True
      ' Only the "LB" and "SQ" selection modes allow the filter for invoices that differ from the
      ' calculation.
      If typeCotis.CodeModeSelection = "LB" Or typeCotis.CodeModeSelection = "SQ" Then
        rd_FactDiffCalc.Enabled = True
      Else
        rd_FactDiffCalc.Enabled = False
        'si un radio bouton est désactivé et qu'il était choisi, on en fait donc un autre
        If rd_FactDiffCalc.Checked Then rd_TxNotifElecNotEnough.Checked = True
      End If

      'Si remise électronique en jeu, on chmg l'interface
      If typeCotis.AvecRemiseNotifElectronique Then
        rd_TxNotifElecNotEnough.Enabled = True
        col_TauxNotifElectronique.Visible = True
        col_AvecRemiseNotifElectronique.Visible = True
      Else
        rd_TxNotifElecNotEnough.Enabled = False
        col_TauxNotifElectronique.Visible = False
        col_AvecRemiseNotifElectronique.Visible = False
        'si un radio bouton est désactivé et qu'il était choisi, on en fait donc un autre
        If rd_TxNotifElecNotEnough.Checked Then rd_AbonneElecSansMvtElec.Checked = True
      End If

      'Si forfait abo. elec. en jeu, on chg l'interface
      If typeCotis.AvecForfaitNotificationElectronique Then
        rd_AbonneElecSansMvtElec.Enabled = True
        col_AvecAbonnementNotifElectronique.Visible = True
      Else
        rd_AbonneElecSansMvtElec.Enabled = False
        col_AvecAbonnementNotifElectronique.Visible = False
        'si un radio bouton est désactivé et qu'il était choisi, on en fait donc un autre
        If rd_AbonneElecSansMvtElec.Checked Then rd_CotOK.Checked = True
      End If
      ' rd_CotOK and rd_CheptVide are enabled for every type, so the cascade always ends on an
      ' enabled button.
      rd_CotOK.Enabled = True
      Btn_Rechercher.Enabled = True
    End If
    ' Refreshes the counts in the status bar and the header through OnCompteElements.
    CompteElements()
  End Sub

  Private Shared Function CreateMenuItem(command As KryptonCommand) As KryptonContextMenuItem
    ' Rejects a Nothing command before its Text is read.
    If command Is Nothing Then Throw New ArgumentNullException(NameOf(command))

    Return New KryptonContextMenuItem(command.Text) With {
            .KryptonCommand = command
            }
  End Function

  ''' <summary>
  ''' Clears the grid's context menu, then adds the "Annulation" section only under the empty-herd
  ''' filter and the remise section only under the notification-rate filter. With any other filter
  ''' checked, the menu stays empty.
  ''' </summary>
  Private Sub ResetMenuContextuel()

    dGridCotisations.ResetMenuContextuel()

    'section annulation
    If rd_CheptVide.Checked Then
      Dim items As New KryptonContextMenuItems
      Dim itemAnnuleCot As KryptonContextMenuItem = CreateMenuItem(cdAnnuleCotis),
          itemOteAnnulationCot As KryptonContextMenuItem = CreateMenuItem(cdOteAnnulationCotis)

      items.Items.Add(itemAnnuleCot)
      items.Items.Add(itemOteAnnulationCot)

      dGridCotisations.ContextAddHeading("Annulation")
      dGridCotisations.ContextAddMenuItems(items)
    End If

    If rd_TxNotifElecNotEnough.Checked Then
      Dim items As New KryptonContextMenuItems
      Dim itemRemise As KryptonContextMenuItem = CreateMenuItem(cdRemise),
          itemNoRemise As KryptonContextMenuItem = CreateMenuItem(cdNoRemise)

      items.Items.Add(itemRemise)
      items.Items.Add(itemNoRemise)

      dGridCotisations.ContextAddHeading("Remise Notification Electronique")
      dGridCotisations.ContextAddMenuItems(items)
      Return
    End If

  End Sub

  ''' <summary>
  ''' For a selected cotisation, exactly one command of each pair is enabled: the one that would
  ''' change the current state. With no selection, all four are disabled.
  ''' </summary>
  Private Sub MajMenuContextuel()
    Dim cot As Cotisation = SelectedCotisation
    With cot
      If cot Is Nothing Then
        cdAnnuleCotis.Enabled = False
        cdOteAnnulationCotis.Enabled = False
        cdRemise.Enabled = False
        cdNoRemise.Enabled = False
        Return
      End If

      cdAnnuleCotis.Enabled = Not .FactureAnnule
      cdOteAnnulationCotis.Enabled = .FactureAnnule

      cdRemise.Enabled = Not .AvecRemiseNotifElectronique
      cdNoRemise.Enabled = .AvecRemiseNotifElectronique
    End With

  End Sub

  Private Sub LoadTypeCotisation()
    ' The year and the organisme are both required. Without one of them, or without a species,
    ' execution falls through to clearing the type combo.
    If ctlAnnee.Annee IsNot Nothing AndAlso ctlOrganisme.Organisme IsNot Nothing Then
      Dim espCot As RefFacturationDivers = TryCast(cmbEspece.SelectedModel, RefFacturationDivers)
      If espCot IsNot Nothing Then
        Dim lstType As New IntegerComboItemCollection
        For Each typeCot As TypeCotisation In TypeCotisationCollection.Load(espCot.ValRef, ctlAnnee.Annee.ToOldAnnee, ctlOrganisme.Organisme)
          lstType.Add(typeCot.IdTypeCotisation, typeCot.Libelle, typeCot)
        Next
        ' Count is used as a Boolean, so an empty result also falls through to the clear below.
        If lstType IsNot Nothing AndAlso lstType.Count Then
          cmbTypeCotisation.Initialize(lstType)
          MajAffiche()
          Return
        End If
      End If
    End If
    ' After clearing, MajAffiche finds no selected type and disables the filters and the search
    ' button.
    cmbTypeCotisation.Clear()
    MajAffiche()
  End Sub

  Private Sub LoadFacturesExtraites()
    Dim typeCotis As TypeCotisation = TryCast(cmbTypeCotisation.SelectedModel, TypeCotisation)
    If typeCotis IsNot Nothing Then
      ' The flag stays set until the new collection is bound, so the grid keeps the remembered
      ' index instead of jumping to the first row on each refresh.
      _IsDataLoading = True 'empeche le dGrid de sélectionner la 1ère ligne de chq refresh, au profit de l'index mémorisé
      _CotExtraites = CotisationBovineForVerifCollection.Load(typeCotis, rd_CotOK.Checked,
                                              rd_FactDiffCalc.Checked, rd_CheptVide.Checked,
                                              rd_TxNotifElecNotEnough.Checked,
                                              rd_AbonneElecSansMvtElec.Checked, AddressOf HandleBaseFormEvents)
      ' Resetting the source to the bare type drops the old column set before the new collection
      ' is bound.
      dBindCotisations.DataSource = GetType(CotisationBovineForVerif) 'datasource réinitialisée, les colonnes du DGrid ne sont plus re-générées avec des columns obsolètes
      _CotExtraites = CotisationBovineForVerifCollection.Load(typeCotis, rd_CotOK.Checked,
                                              rd_FactDiffCalc.Checked, rd_CheptVide.Checked,
                                              rd_TxNotifElecNotEnough.Checked,
                                              rd_AbonneElecSansMvtElec.Checked, AddressOf HandleBaseFormEvents)
      ' When Load returns Nothing, the grid keeps the empty typed source and the count shows zero.
      If _CotExtraites IsNot Nothing Then dBindCotisations.DataSource = _CotExtraites
      _IsDataLoading = False
      CompteElements()
      MajMenuContextuel()
    End If
  End Sub

#End Region

  ''' <summary>
  ''' Counts come from the binding source, so they reflect what the grid currently shows.
  ''' </summary>
  Protected Overrides Sub OnCompteElements(e As EventArgs)
    MyBase.OnCompteElements(e)
    StatusSetInfo(FormIcons.Information, "Nb cotisations : {0}", dBindCotisations.Count)
    Me.hgrCotisations.ValuesPrimary.Description = "Nb : {0}".ToFormatInvariant(Me.dBindCotisations.Count)
  End Sub

  Protected Overrides Sub BeginExecQueryAction(e As GallaTor.Data.BeginExecQueryEventArgs)
    MyBase.BeginExecQueryAction(e)
    ' Passes True to StatusSetInfo for the query phase; the load phase below does the same with
    ' its own icon and message.
    StatusSetInfo(GallaTor.UI.Core.FormIcons.Loupe, "Recherche des cotisations ...", True)
  End Sub

  Protected Overrides Sub BeginLoadDataAction(e As GallaTor.Data.BeginLoadDataEventArgs)
    MyBase.BeginLoadDataAction(e)
    StatusSetInfo(GallaTor.UI.Core.FormIcons.Import, "Chargement des cotisations ...", True)
  End Sub

  Private Sub MajCotisation_CotisationUpdated(sender As Object, e As CotisationUpdatedEventArgs)
    If _CotExtraites IsNot Nothing AndAlso e.CurrentCotisation IsNot Nothing Then
      ' FindObjectIndexByGuid matches on ObjectId and returns -1 when the cotisation is not in the
      ' loaded list.
      Dim cotisationIndex As Integer = _CotExtraites.FindObjectIndexByGuid(e.CurrentCotisation.ObjectId)
      ' Only Updated changes the collection. The other actions do nothing here and fall through to
      ' the recount, while an Updated object that is not in the list returns before it.
      Select Case e.Action
        Case ActionRealiseSurObjet.Updated
          If cotisationIndex = -1 Then Return
          _CotExtraites(cotisationIndex) = e.CurrentCotisation
        Case ActionRealiseSurObjet.AddedNew

        Case ActionRealiseSurObjet.Read

        Case ActionRealiseSurObjet.Restored

        Case ActionRealiseSurObjet.Deleted

      End Select

      CompteElements()
    End If
  End Sub

End Class


End Namespace
