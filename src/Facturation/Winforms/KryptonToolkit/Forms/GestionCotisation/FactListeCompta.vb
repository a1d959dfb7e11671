' Lets the user pick a year, organism, species and contribution type, then print, preview or
' export to an .xls file the list of contribution invoices for that type. Load fills the year and
' species combos and checks for printers. Changing the year, organism or species rebuilds the type
' combo through LoadTypeCotisation. MajLblVersion then refreshes the zone text and the
' last-version label. Printing prepares a new version record next to the last saved one and stores
' it only if the user confirms once printing ends.
Imports GallaTor.Data
Imports GallaTor.Extensions
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Winforms.KryptonToolkit.Forms
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Winforms.KryptonToolkit.Controls

Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Editions.Etats

Imports GallaTor.Objets.Core
Imports GallaTor.Objets.Editions
Imports GallaTor.Objets.References

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
''' <summary>
''' Form permettant d'éditer les listes de cotisations pour le Service Comptabilité
''' </summary>
''' <remarks>
''' </remarks>
Public NotInheritable Class FactListeCompta
	Inherits BaseForm

   #Region " Constructeur "

   ''' <summary>
   ''' Constructeur d'une instance de l'objet <see cref="FactListeCompta"/>.
   ''' </summary>
   ''' <remarks>
   ''' Le Constructeur accepte un paramètre de type <see cref="System.IServiceProvider">IServiceProvider</see>, 
   ''' qui peut etre renseigné à Nothing. Il est dans ce cas remplacé par une instance par defaut.
   ''' </remarks>
   ''' <param name="services">Le container d'injection de dépendances à utiliser pour résoudre les dépendances.</param>
   Public Sub New(ByVal services As IServiceProvider)
      MyBase.new(services)

      ' This call is required by the Windows Form Designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.

   End Sub

#End Region

#Region " Controles "


  #End Region

#Region " Propriétés %PROPRIETES% "

  ''' <summary>
  ''' LoadTypeCotisation sets this flag while it clears or refills the type combo, so
  ''' cmbTypeCotis_ValueChanged skips MajLblVersion during the rebuild. Every exit path of
  ''' LoadTypeCotisation sets it back to False.
  ''' </summary>
  Private _BypassTypeCotisationChangedEvent As Boolean

  #End Region

#Region " Gestion des événements "

  Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    _BypassTypeCotisationChangedEvent = False
    ' The years offered start at 2004.
    ctlAnnee.FillAnnees(2004)

    Dim dico As DictionarySpecialized.CotisationEspeceDictionary = DictionarySpecialized.CotisationEspeceDictionary.NewInstance()
    Dim especes As New RefDiversComboItemCollection()
    ' Species entries come from the values of the contribution-species dictionary, wrapped as
    ' reference items the combo can display.
    For Each iTEmEspece As RefFacturationDivers In RefFacturationDiversCollection.NewInstance(dico.Values)
      especes.Add(iTEmEspece)
    Next

    cmbEspece.Initialize(especes)

    ctlPrinter.ReloadPrinters()
    ' With no printer the form closes at once, so the export filter and version label below are
    ' never set.
    If ctlPrinter.Count = 0 Then
      UserMessage.MessageCritical("Pas d'imprimante installée !",
                                  "L'impression demandée va être annulée car aucune imprimante n'est installée sur cet ordinateur.")
      Close()
      Exit Sub
    End If

    ctlSaveFichier.Filter = "Classeur Excel (*.xls)|*.xls"

    MajLblVersion()

  End Sub

  ''' <summary>
  ''' The type list is first built once the base form raises FormLoaded, which is after Load has
  ''' prepared the year and species combos.
  ''' </summary>
  Private Sub For_FormLoaded(ByVal sender As Object, ByVal e As EventArgs) Handles Me.FormLoaded
    LoadTypeCotisation()
  End Sub

  Private Sub Btn_Fermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Fermer.Click
    Close()
  End Sub

  ''' <summary>
  ''' Shared by Print and Preview, with sender choosing which runs. The steps are: advise PDF
  ''' output, resolve the type, load the invoices (an empty result warns and cancels), build the
  ''' report, then ask whether to save the new version.
  ''' </summary>
  Private Sub Btn_Print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Print.Click, Btn_Apercu.Click
    Dim question As UserMessageResponse = UserMessage.MessageQuestion(MessageQuestionType.YesNo, "CONSEIL !",
                                                          "Il est recommandé d'imprimer les liste pour la comptabilité sous forme de fichier PDF." & Environment.NewLine & "Voulez-vous poursuivre ?")
    If question = UserMessageResponse.No Then
      Exit Sub
    End If

    Dim typeCotisation As TypeCotisation = CType(cmbTypeCotis.SelectedModel, TypeCotisation)
    If typeCotisation Is Nothing Then
      Exit Sub
    End If

    Dim factures As FactureCollection = Me.LoadFactures(typeCotisation)
    If factures Is Nothing Then
      Exit Sub
    End If

    ' The last saved version is read before the report, so the report receives both the previous
    ' and the new version. The new one reaches the database only on a Yes below, so a refused save
    ' leaves no trace.
    Dim lastVersionListeCompta As VersionListeCompta = VersionListeCompta.LoadLast(typeCotisation)
    Dim versionListeCompta_ As New VersionListeCompta(typeCotisation)

    Using etat As New ListeCotisationCompta(typeCotisation, factures, ctlPrinter.SelectedPrinterName,
                                            lastVersionListeCompta, versionListeCompta_)
      ' Progress events from the report go to the form's status bar only while it runs. They are
      ' detached before Using disposes the report.
      Me.ConnectBaseFormEvents(etat)
      If sender Is Btn_Apercu Then
        etat.Apercu()
      Else
        etat.Imprimer()
      End If
      Me.DisconnectBaseFormEvents(etat)
    End Using

    Dim question2 As UserMessageResponse = UserMessage.MessageQuestion(MessageQuestionType.YesNo, "Enregistrer la nouvelle version ?",
                                                          "L'impression est terminée." & Environment.NewLine & "Voulez-vous valider l'enregistrement de cette nouvelle version ?")
    If question2 = UserMessageResponse.Yes Then
      versionListeCompta_.SaveToDatabase()
    End If

    ' Refreshes the label so a version saved just above shows as the latest.
    Me.MajLblVersion()

  End Sub


  Private Sub Btn_ExtractXLS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_ExtractXLS.Click
    ' Nothing happens until a target file name has been chosen.
    If String.IsNullOrEmpty(ctlSaveFichier.NomFichier) Then
      Exit Sub
    End If

    ' Status and cursor are reset at the start and again at the end, whether or not a type or any
    ' invoices were found.
    Me.ResetAllStatusInfo()
    Me.CursorSetHourglass()

    Dim typeCotisation As TypeCotisation = CType(cmbTypeCotis.SelectedModel, TypeCotisation)
    If typeCotisation IsNot Nothing Then
      Dim factures As FactureCollection = Me.LoadFactures(typeCotisation)
      If factures IsNot Nothing Then
        Dim etat As New Process.Export.CotisationListeComptaVersXls(ctlSaveFichier.NomFichier, typeCotisation, factures)
        Me.ConnectBaseFormEvents(etat)
        etat.CreateFile()
        Me.DisconnectBaseFormEvents(etat)

        UserMessage.MessageInformation("Export vers Excel terminé !",
                                       "L'export des factures vers le fichier '{0}' est terminé.", ctlSaveFichier.NomFichier)
      End If
    End If

    Me.ResetAllStatusInfo()
    Me.CursorSetDefaut()
  End Sub

  Private Sub cmbEspece_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbEspece.ValueChanged
    LoadTypeCotisation()
  End Sub

  Private Sub cmbTypeCotis_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTypeCotis.ValueChanged
    If _BypassTypeCotisationChangedEvent Then
      Exit Sub
    End If

    MajLblVersion()
  End Sub

  Private Sub ctlOrganisme_OrganismeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlOrganisme.OrganismeChanged
    LoadTypeCotisation()
  End Sub

  Private Sub ctlAnnee_AnneeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ctlAnnee.AnneeChanged
    LoadTypeCotisation()
  End Sub

  #End Region

#Region " Méthodes d'initilisation des données de l'interface "

  ''' <summary>
  ''' Rebuilds the type combo from the selected species value, the year converted by ToOldAnnee, and
  ''' the organism. A missing year, organism or species, or an empty result, clears the combo
  ''' instead. Each path ends with MajLblVersion and clears the bypass flag.
  ''' </summary>
  Private Sub LoadTypeCotisation()
    _BypassTypeCotisationChangedEvent = True
    If (ctlAnnee.Annee Is Nothing) OrElse (ctlOrganisme.Organisme Is Nothing) Then
      cmbTypeCotis.Clear()
      MajLblVersion()
      _BypassTypeCotisationChangedEvent = False
      Exit Sub
    End If

    Dim especeCotisation As RefFacturationDivers = TryCast(cmbEspece.SelectedModel, RefFacturationDivers)
    If especeCotisation Is Nothing Then
      cmbTypeCotis.Clear()
      MajLblVersion()
      _BypassTypeCotisationChangedEvent = False
      Exit Sub
    End If

    Dim lstTypeCotis As New IntegerComboItemCollection()
    For Each itemTypeCotis As TypeCotisation In TypeCotisationCollection.Load(especeCotisation.ValRef, ctlAnnee.Annee.ToOldAnnee(), ctlOrganisme.Organisme)
      lstTypeCotis.Add(itemTypeCotis.IdTypeCotisation, itemTypeCotis.Libelle, itemTypeCotis)
    Next

    ' When no type matches, the combo is cleared rather than initialized with an empty list.
    If lstTypeCotis Is Nothing OrElse (lstTypeCotis.Count = 0) Then
      cmbTypeCotis.Clear()
      MajLblVersion()
      _BypassTypeCotisationChangedEvent = False
      Exit Sub
    End If

    ' MajLblVersion is called directly because the bypass flag keeps the ValueChanged handler from
    ' doing it.
    cmbTypeCotis.Initialize(lstTypeCotis)
    MajLblVersion()
    _BypassTypeCotisationChangedEvent = False
  End Sub

  #End Region

#Region " Méthodes locales "

  ''' <summary>
  ''' With no selected type, the zone text is emptied and the label keeps only its prefix. Otherwise
  ''' it shows the zone label plus the number and date of the latest saved version, or [Néant] when
  ''' none exists.
  ''' </summary>
  Private Sub MajLblVersion()
    Dim typeCotisation As TypeCotisation = TryCast(cmbTypeCotis.SelectedModel, TypeCotisation)
    If typeCotisation Is Nothing Then
      Me.txtLibelleZone.Text = String.Empty
      Me.Lbl_DerniereVersion.Text = "Dernière version de la liste : "
      Return
    End If

    Me.txtLibelleZone.Text = typeCotisation.LibelleDepartementSelection

    Dim derniereVersion As VersionListeCompta = VersionListeCompta.LoadLast(typeCotisation)

    If derniereVersion IsNot Nothing Then
      Me.Lbl_DerniereVersion.Text = "Dernière version de la liste : Version {0} éditée le {1}".ToFormatInvariant(derniereVersion.NumeroVersion, derniereVersion.DateEditionVersion)
    Else
      Me.Lbl_DerniereVersion.Text = "Dernière version de la liste : [Néant]"
    End If

  End Sub

  ''' <summary>
  ''' Returns Nothing both for a missing type and for an empty result, the latter after warning the
  ''' user. Both callers treat Nothing as a cancel. Loading progress is routed to
  ''' HandleBaseFormEvents.
  ''' </summary>
  Private Function LoadFactures(ByVal typeCotis As TypeCotisation) As FactureCollection
    If typeCotis Is Nothing Then
      Return Nothing
    End If
    Dim oFactures As FactureCollection = _
      FactureCollection.LoadCotisations(typeCotis, Nothing, Nothing, TriState.True, TriState.Null, TriState.Null, _
                                        True, True, True, True, New EventHandler(Of DataProcessingEventArgs)(AddressOf HandleBaseFormEvents))

    If (oFactures Is Nothing) OrElse (oFactures.Count = 0) Then
      UserMessage.MessageWarning("Pas de cotisation trouvée !", "Il n'y a aucune cotisation pour le type de cotisation sélectionné. L'opération est annulée.")
      Return Nothing
    End If

    Return oFactures
  End Function


  #End Region

#Region " Protected Methods BaseForm "

  ''' <summary>
  ''' The base behaviour runs first, then the status bar shows a search message while the query
  ''' executes.
  ''' </summary>
  Protected Overrides Sub BeginExecQueryAction(ByVal e As BeginExecQueryEventArgs)
    MyBase.BeginExecQueryAction(e)
    Me.StatusSetInfo(FormIcons.Loupe, "Recherche des cotisations extraites ...")

  End Sub

  ''' <summary>
  ''' Same pattern as above: base behaviour first, then a loading message while the invoice data is
  ''' read.
  ''' </summary>
  Protected Overrides Sub BeginLoadDataAction(ByVal e As BeginLoadDataEventArgs)
    MyBase.BeginLoadDataAction(e)
    Me.StatusSetInfo(FormIcons.Import, "Chargement des données ...")
  End Sub

  #End Region

End Class
End Namespace
