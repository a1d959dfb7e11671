' Collects an organisme, a campaign, a species and a date range, checks them through the nested
' Params class, then loads the paid cotisation invoices for that period. The Bilan button shows
' the loaded collection in a DetailLot dialog. The Excel button first asks for a target file, then
' loads the same data and passes it to CotisationListeVersXls. Both paths go through GetParams and
' LoadFactures, and each stops once a step yields Nothing. The overridden Begin hooks put
' status-bar text in place while the loading raises base form events.
Imports GallaTor.Data
Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Winforms.Core
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Objets.DictionarySpecialized
Imports Lordaren.Facturation.Process.Export
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Compta
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Edition
Imports Lordaren.InterServices.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
''' <summary>
''' Classe utilisée pour l'extraction et la visualisation du bilan annuel ou périodique des factures de cotisations
''' </summary>
Public NotInheritable Class CotisationBilanPeriode
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm
    ''' <summary>
    ''' Holds the five selection values read from the controls; it has no validation state of its
    ''' own beyond the last computed message.
    ''' </summary>
    Private Class Params
        Private _ErrorMessage As String
        Property OrgCotis As Organisme
        Property Campagne As Annee
        Property Espece As RefFacturationDivers
        Property DateDebut As Date
        Property DateFin As Date
        ''' <summary>
        ''' Each read reruns Evaluate, so the message always matches the current property values; an
        ''' empty string means the parameters are valid.
        ''' </summary>
        Public ReadOnly Property ErrorMessage As String
            Get
                Evaluate()
                Return _ErrorMessage
            End Get
        End Property

        ''' <summary>
        ''' Checks run in a fixed order and stop at the first failure, so only one message is ever
        ''' reported, e.g. a missing organisme hides a missing campaign.
        ''' </summary>
        Private Sub Evaluate()
            _ErrorMessage = String.Empty
            If OrgCotis Is Nothing Then
                _ErrorMessage = "Veuiller sélectionner une valeur d'organisme pour ce bilan."
                Return
            End If
            If Campagne Is Nothing Then
                _ErrorMessage = "Veuiller sélectionner une valeur de campagne pour ce bilan."
                Return
            End If
            If Espece Is Nothing Then
                _ErrorMessage = "Veuiller sélectionner une valeur d'espèce pour ce bilan."
                Return
            End If
            ' Comparing a Date to Nothing compares it to the default Date value, so an unset date
            ' fails here.
            If Me.DateDebut = Nothing Then
                _ErrorMessage = "Veuiller indiquer une date de début de période pour ce bilan."
                Return
            End If
            If Me.DateFin = Nothing Then
                _ErrorMessage = "Veuiller indiquer une date de fin de période pour ce bilan."
                Return
            End If
            ' The end must be strictly later than the start; a period that starts and ends at the
            ' same moment is rejected.
            If Me.DateFin <= Me.DateDebut Then
                _ErrorMessage = "La date de fin de période ne peut être inférieur ou égale à la date de début de période pour ce bilan."
                Return
            End If

        End Sub
    End Class
    Public Sub New(services As IServiceProvider)
        MyBase.New(services)
        InitializeComponent()
    End Sub

    Private Sub For_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.ctlAnnee.FillAnnees(2004, True)

        ' The default period is the previous full month: the day before the first day of the
        ' current month falls in the prior month, so running on the 15th of March gives 1 to 28 or
        ' 29 February.
        Dim moisCourant As Mois = New Mois(Date.Now)
        Dim moisCotis As Mois = New Mois(moisCourant.PremierJour.AddDays(-1))
        Me.dtRechDebut.Value = moisCotis.PremierJour
        Me.dtRechDebut.MinDate = New Date(2000, 1, 1)
        Me.dtRechDebut.MaxDate = Date.Now

        Me.dtRechFin.Value = moisCotis.DernierJour
        Me.dtRechFin.MinDate = New Date(2000, 1, 1)
        Me.dtRechFin.MaxDate = Date.Now

        Dim coll = CotisationEspeceDictionary.NewInstance()
        Dim collRef As RefDiversComboItemCollection = New RefDiversComboItemCollection()
        ' An extra "all species" entry with code "ALL" is placed first, ahead of the entries taken
        ' from the species dictionary.
        collRef.Add(New RefDiversComboItem(New RefFacturationDivers("COTESP", "ALL", "[Toutes espèces]")))

        For Each ref As RefFacturationDivers In RefFacturationDiversCollection.NewInstance(coll.Values)
            collRef.Add(ref)
        Next
        Me.cmbEspece.Initialize(collRef)
        Me.cmbEspece.SelectedValue = "BO"
        MajAffiche()
    End Sub

    ''' <summary>
    ''' Returns Nothing after showing a critical message when validation fails, so callers only need
    ''' a Nothing check.
    ''' </summary>
    Private Function GetParams() As Params
        Dim retVal As New Params With {.OrgCotis = Me.ctlOrganisme.Organisme,
                              .Campagne = ctlAnnee.Annee.ToOldAnnee,
                              .Espece = Me.cmbEspece.SelectedModel,
                             .DateDebut = Me.dtRechDebut.Value,
                             .DateFin = Me.dtRechFin.Value}

        If Not String.IsNullOrEmpty(retVal.ErrorMessage) Then
            UserMessage.MessageCritical("Paramètres d'extraction non valides !", retVal.ErrorMessage)
            Return Nothing
        End If
        Return retVal

    End Function


    ''' <summary>
    ''' Print and preview stay disabled; only the bilan and the Excel export can be started.
    ''' </summary>
    Private Sub MajAffiche()
        Me.Btn_Print.Enabled = False
        Me.Btn_Apercu.Enabled = False
        Me.btnBilan.Enabled = True
        Me.btnExportExcel.Enabled = True
    End Sub


    ''' <summary>
    ''' A Nothing parameter passes straight through as Nothing; otherwise the HandleBaseFormEvents
    ''' callback lets the loader raise the form's query and load events.
    ''' </summary>
    Private Function LoadFactures(para As Params) As FactureCollection
        If para Is Nothing Then
            Return Nothing
        Else
            Return FactureCollection.LoadCotisationsPayeBordereauPeriode(para.Campagne,
                                                                             para.OrgCotis,
                                                                             para.Espece,
                                                                             para.DateDebut,
                                                                             para.DateFin, AddressOf HandleBaseFormEvents)
        End If
    End Function

#Region "Handles de l'interface utilisateur"
    Private Sub Btn_Fermer_Click(sender As Object, e As EventArgs) Handles Btn_Fermer.Click
        Me.Close()
    End Sub

    Private Sub PrintButtons_Click(sender As Object, e As EventArgs) Handles Btn_Print.Click,
                                                                            Btn_Apercu.Click
    End Sub

    Private Sub btnBilan_Click(sender As Object, e As EventArgs) Handles btnBilan.Click
        Dim para As Params = GetParams()
        Dim theData = LoadFactures(para)
        ' Nothing here means either invalid parameters or a loader that returned no collection.
        If theData IsNot Nothing Then
            ' The Using block disposes the dialog once its modal display closes.
            Using fra As DetailLot = New DetailLot(Me.Services)
                fra.Init(theData, True)
                fra.ShowDialog(InitialFormPosition.CenterParent, Me)
            End Using
        End If
    End Sub

    Private Sub btnExportExcel_Click(sender As Object, e As EventArgs) Handles btnExportExcel.Click
        Dim para As Params = GetParams()
        If para Is Nothing Then Return

        StatusSetInfo(FormIcons.Disquette, "Choix du nom de fichier Excel ...")
        Dim file As String
        With Me.ctlSaveXls
            ' The suggested name joins the organisme ID with both period dates in dd-MM-yyyy form,
            ' giving a file name that reflects the selection.
            .FileName = $"{para.OrgCotis.IdOrganisme} - Cotisations payées du {para.DateDebut.ToString("dd-MM-yyyy")} au {para.DateFin.ToString("dd-MM-yyyy")}.xlsx"
            .Title = "Choix de chemin de stockage du fichier Excel"
            .DefaultExt = "xlsx"
            .Filter = "Fichier Excel (*.xlsx)|*.xlsx"
            .InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)

            ' On cancel the status and cursor are reset before leaving, since no loading has
            ' started.
            If .ShowDialog() = DialogResult.OK Then
                file = .FileName
            Else
                Me.ResetAllStatusInfo()
                CursorSetDefaut()
                Return
            End If
        End With

        StatusSetInfo(FormIcons.Import, "Chargement des cotisations ...")
        Dim theData = LoadFactures(para)
        If theData Is Nothing Then Return
        Dim exporteur = New CotisationListeVersXls(file, theData)
        ' The form is connected before CreateFile so the exporter's events update the status bar,
        ' and disconnected right after so the subscription does not outlive the export.
        Me.ConnectBaseFormEvents(exporteur)
        exporteur.CreateFile()
        Me.DisconnectBaseFormEvents(exporteur)
        UserMessage.MessageInformation("Export vers Excel terminé !", "L'export des factures vers le fichier '{0}' est terminé.", file)
        Me.ResetAllStatusInfo()
        CursorSetDefaut()
    End Sub

    ''' <summary>
    ''' The base action runs first, then the status text is replaced with the search message.
    ''' </summary>
    Protected Overrides Sub BeginExecQueryAction(e As BeginExecQueryEventArgs)
        MyBase.BeginExecQueryAction(e)
        Me.StatusSetInfo(FormIcons.Loupe, "Recherche des cotisations extraites ...")
    End Sub

    ''' <summary>
    ''' Same pattern as the query hook, switching the status to the loading message.
    ''' </summary>
    Protected Overrides Sub BeginLoadDataAction(e As BeginLoadDataEventArgs)
        MyBase.BeginLoadDataAction(e)
        StatusSetInfo(FormIcons.Import, "Chargement des données ...")
    End Sub

#End Region
End Class
End Namespace
