' A form where the user picks a year, an organisme and an espece, then a cotisation type and a
' status filter, and can then open the matching invoices in a DetailLot dialog or export them to
' an .xlsx file. Changing the year, organisme or espece reruns LoadTypeCotisation, which refills
' cmbTypeCotisation and then calls MajAffiche to set the button states. LoadFactures serves both
' the dialog and the export. It turns the filter code into a LoadCotisations call and drops
' repeated IdFacture entries. Status text during loading comes from the BeginExecQueryAction and
' BeginLoadDataAction overrides.
Imports GallaTor.Objets.References
Imports Lordaren.Facturation.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Public NotInheritable Class CotisationBilan
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    Public Sub New(services As IServiceProvider)
        MyBase.New(services)
        InitializeComponent()

        ' Runs before For_Load has filled the year and espece lists. Unless those controls already
        ' hold a selection, it takes the clearing path and btnBilan stays disabled.
        Me.LoadTypeCotisation()
    End Sub

    Private Sub For_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.ctlAnnee.FillAnnees(2004)

        Dim filters As New GallaTor.UI.Specialized.StringComboItemCollection()
        filters.Add("TOUT", "Toutes les cotisations g�n�r�es")
        filters.Add("ACTIF", "Toutes les cotisations actives")
        filters.Add("PAYE", "Toutes les cotisations pay�es")
        filters.Add("IMPAYE", "Toutes les cotisations impay�es")
        filters.Add("ANNULE", "Toutes les cotisations annul�es")

        ' Each key here must match a Case in LoadFactures. An unmatched key falls to Case Else and
        ' yields an empty collection.
        Me.cmbTypeSelection.Initialize(filters, "ACTIF")

        ' The espece choices come from the values of the cotisation espece dictionary, wrapped as
        ' RefFacturationDivers items.
        Dim listeEspece As DictionarySpecialized.CotisationEspeceDictionary = DictionarySpecialized.CotisationEspeceDictionary.NewInstance()
        Dim especes As New GallaTor.UI.Specialized.RefDiversComboItemCollection
        For Each elem As RefFacturationDivers In Lordaren.Facturation.Objets.RefFacturationDiversCollection.NewInstance(listeEspece.Values)
            especes.Add(elem)
        Next

        Me.cmbEspece.Initialize(especes)
    End Sub

    Private Sub ctlAnnee_AnneeChanged(sender As System.Object, e As System.EventArgs) Handles ctlAnnee.AnneeChanged
        LoadTypeCotisation()
    End Sub

    Private Sub MajAffiche()
        ' Every refresh disables print and preview. Only btnBilan depends on the current
        ' selection.
        Me.Btn_Print.Enabled = False
        Me.Btn_Apercu.Enabled = False

        Dim libel As TypeCotisation = TryCast(Me.cmbTypeCotisation.SelectedModel, TypeCotisation)
        ' btnBilan is enabled only when the selected item's model is a TypeCotisation.
        Me.btnBilan.Enabled = (libel IsNot Nothing)
    End Sub

    Private Sub LoadTypeCotisation()
        ' Year, organisme and espece must all be set. If any is missing, control drops to the
        ' Clear at the end.
        If Me.ctlAnnee.Annee IsNot Nothing AndAlso Me.ctlOrganisme.Organisme IsNot Nothing Then

            Dim espece As RefFacturationDivers = TryCast(Me.cmbEspece.SelectedModel, RefFacturationDivers)
            If espece IsNot Nothing Then
                Dim cmb As New GallaTor.UI.Specialized.IntegerComboItemCollection()
                ' The year is passed through ToOldAnnee. The espece is passed as its ValRef.
                For Each elem As Objets.TypeCotisation In Objets.TypeCotisationCollection.Load(espece.ValRef, Me.ctlAnnee.Annee.ToOldAnnee, Me.ctlOrganisme.Organisme)
                    cmb.Add(elem.IdTypeCotisation, elem.Libelle, elem)
                Next

                ' An empty load falls through to the clearing path, so cmbTypeCotisation is never
                ' left holding stale types.
                If cmb IsNot Nothing AndAlso cmb.Count <> 0 Then
                    Me.cmbTypeCotisation.Initialize(cmb)
                    ' MajAffiche is called explicitly after the first item is selected, so the
                    ' buttons match the new selection.
                    Me.cmbTypeCotisation.SelectFirstItem()

                    MajAffiche()
                    Exit Sub
                End If
            End If
        End If

        ' Every failed guard reaches this point, leaving no type selected and btnBilan disabled.
        Me.cmbTypeCotisation.Clear()
        MajAffiche()
    End Sub

    Private Function LoadFactures() As FactureCollection
        Dim libel As TypeCotisation = TryCast(Me.cmbTypeCotisation.SelectedModel, TypeCotisation)
        ' Returning Nothing tells both callers to stop without loading anything.
        If libel Is Nothing Then
            Return Nothing
        End If

        Dim cotisations As FactureCollection

        ' The five filters differ only in the third and sixth TriState arguments. TOUT uses
        ' All/All, ACTIF True/All, PAYE True/True, IMPAYE True/False and ANNULE False/All. All
        ' other arguments are identical.
        Select Case Me.cmbTypeSelection.SelectedValue.ToString
            Case "TOUT"
                cotisations = Facturation.Objets.FactureCollection.LoadCotisations(libel, Nothing, GallaTor.Objets.Core.TriState.All, GallaTor.Objets.Core.TriState.Inderminate, GallaTor.Objets.Core.TriState.All, GallaTor.Objets.Core.TriState.All, True, True, True, True, AddressOf HandleBaseFormEvents)
            Case "ACTIF"
                cotisations = Facturation.Objets.FactureCollection.LoadCotisations(libel, Nothing, GallaTor.Objets.Core.TriState.[True], GallaTor.Objets.Core.TriState.Inderminate, GallaTor.Objets.Core.TriState.All, GallaTor.Objets.Core.TriState.All, True, True, True, True, AddressOf HandleBaseFormEvents)
            Case "PAYE"
                cotisations = Facturation.Objets.FactureCollection.LoadCotisations(libel, Nothing, GallaTor.Objets.Core.TriState.[True], GallaTor.Objets.Core.TriState.Inderminate, GallaTor.Objets.Core.TriState.All, GallaTor.Objets.Core.TriState.[True], True, True, True, True, AddressOf HandleBaseFormEvents)
            Case "IMPAYE"
                cotisations = Facturation.Objets.FactureCollection.LoadCotisations(libel, Nothing, GallaTor.Objets.Core.TriState.[True], GallaTor.Objets.Core.TriState.Inderminate, GallaTor.Objets.Core.TriState.All, GallaTor.Objets.Core.TriState.[False], True, True, True, True, AddressOf HandleBaseFormEvents)
            Case "ANNULE"
                cotisations = Facturation.Objets.FactureCollection.LoadCotisations(libel, Nothing, GallaTor.Objets.Core.TriState.[False], GallaTor.Objets.Core.TriState.Inderminate, GallaTor.Objets.Core.TriState.All, GallaTor.Objets.Core.TriState.All, True, True, True, True, AddressOf HandleBaseFormEvents)
            Case Else
                cotisations = Facturation.Objets.FactureCollection.NewInstance()
        End Select

        ' Keeps the first occurrence of each IdFacture and preserves load order. For example, ids
        ' 5, 7, 5 produce a result of 5, 7.
        Dim ids As New HashSet(Of Integer)
        Dim result As FactureCollection = Facturation.Objets.FactureCollection.NewInstance()

        For Each cotisation As Facturation.Objets.Facture In cotisations
            If Not ids.Contains(cotisation.IdFacture) Then
                result.Add(cotisation)
                ids.Add(cotisation.IdFacture)
            End If
        Next

        Return result
    End Function

    Private Sub Btn_Fermer_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Fermer.Click
        Me.Close()
    End Sub

    Private Sub PrintButtons_Click(sender As System.Object, e As EventArgs) Handles Btn_Print.Click, Btn_Apercu.Click
    End Sub

    Private Sub btnBilan_Click(sender As Object, e As EventArgs) Handles btnBilan.Click
        Dim listeCotis As FactureCollection = LoadFactures()
        If listeCotis Is Nothing Then
            Exit Sub
        End If

        ' The Using block disposes the dialog once its modal ShowDialog returns.
        Using coti As New Forms.Compta.DetailLot(Me.Services)
            coti.Init(listeCotis, True)
            coti.ShowDialog(GallaTor.Winforms.Core.InitialFormPosition.CenterOnParent, Me)
        End Using
    End Sub

    Private Sub btnExportExcel_Click(sender As Object, e As EventArgs) Handles btnExportExcel.Click
        Dim libel As TypeCotisation = TryCast(Me.cmbTypeCotisation.SelectedModel, TypeCotisation)
        If libel Is Nothing Then
            Exit Sub
        End If

        Me.StatusSetInfo(GallaTor.UI.Core.FormIcons.Disquette, "Choix du nom de fichier Excel ...")

        With Me.ctlSaveXls
            ' The suggested name joins CodeOrganisme, the campaign's four-digit notation and the
            ' type's Libelle, separated by a space and " - ".
            .FileName = libel.CodeOrganisme & " " & libel.Campagne.Notation4Chiffres & " - " & libel.Libelle & ".xlsx"
            .Title = "Choix de chemin de stockage du fichier Excel"
            .DefaultExt = "xlsx"
            .Filter = "Fichier Excel (*.xlsx)|*.xlsx"
            .InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)

            If .ShowDialog <> System.Windows.Forms.DialogResult.OK Then
                ' On cancel, the jump skips loading and export but still resets the status bar and
                ' cursor.
                GoTo CleanAndExit
            End If
        End With

        Dim fileName As String = Me.ctlSaveXls.FileName

        ' The invoices are loaded only after a file name is chosen, so cancelling costs no query.
        Me.StatusSetInfo(GallaTor.UI.Core.FormIcons.Import, "Chargement des cotisations ...")

        Dim listeFactures = Me.LoadFactures()
        If listeFactures Is Nothing Then
            Exit Sub
        End If

        Dim process As New Facturation.Process.Export.CotisationListeVersXls(fileName, listeFactures)

        ' Connecting the process routes its events into this form's handlers for the duration of
        ' CreateFile. Disconnecting afterwards detaches them again.
        Me.ConnectBaseFormEvents(process)
        process.CreateFile()
        Me.DisconnectBaseFormEvents(process)

        ' The chosen path fills the {0} placeholder in the message.
        GallaTor.UI.Core.UserMessage.MessageInformation("Export vers Excel termin� !", "L'export des factures vers le fichier '{0}' est termin�.", fileName)

        ' Sortie et nettoyage en commun
CleanAndExit:
        ' This is the shared exit for both a finished export and a cancelled file dialog.
        Me.ResetAllStatusInfo()
        Me.CursorSetDefaut()
    End Sub

    Private Sub ctlOrganisme_OrganismeChanged(sender As Object, e As EventArgs) Handles ctlOrganisme.OrganismeChanged
        LoadTypeCotisation()
    End Sub

    Private Sub cmbEspece_ValueChanged(sender As Object, e As EventArgs) Handles cmbEspece.ValueChanged
        LoadTypeCotisation()
    End Sub

    ''' <summary>
    ''' Changing the type only refreshes the button states and does not reload anything.
    ''' </summary>
    Private Sub cmbTypeCotisation_ValueChanged(sender As Object, e As EventArgs) Handles cmbTypeCotisation.ValueChanged
        MajAffiche()
    End Sub

    Protected Overrides Sub BeginExecQueryAction(e As GallaTor.Data.BeginExecQueryEventArgs)
        ' The base handling runs first, then the status text is replaced with a search message.
        MyBase.BeginExecQueryAction(e)
        Me.StatusSetInfo(GallaTor.UI.Core.FormIcons.Loupe, "Recherche des cotisations extraites ...")
    End Sub

    Protected Overrides Sub BeginLoadDataAction(e As GallaTor.Data.BeginLoadDataEventArgs)
        ' The base handling runs first, then the status shows the data-loading message.
        MyBase.BeginLoadDataAction(e)
        Me.StatusSetInfo(GallaTor.UI.Core.FormIcons.Import, "Chargement des donn�es ...")
    End Sub

End Class
End Namespace
