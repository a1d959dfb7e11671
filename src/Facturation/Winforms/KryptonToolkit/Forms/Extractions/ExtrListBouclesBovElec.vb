' Lets the user choose a period, loads the matching BilanBoucBovinElecCollection into a grid, and
' sends the checked rows to the worker's Publipostage for printing. On load, the form proposes the
' last completed half-year and starts with an empty collection. A search checks the dates, loads
' the records and binds them through dBindResultats. Checkbox edits and select-all or select-none
' change each item's Selected flag. Every step ends in CompteElements, which refreshes the status
' text and turns the print button on or off, so _Resultats must never be Nothing when it runs.
Imports GallaTor.UI.Core
Imports GallaTor.Winforms
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Microsoft.Extensions.DependencyInjection

Imports Lordaren.Elevage.Objets.Statistiques
Imports Lordaren.Elevage.UIWorkers

Namespace Facturation.Winforms.KryptonToolkit.Forms.Extractions

Partial Public NotInheritable Class ExtrListBouclesBovElec
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    ''' <summary>Ramassage des r�sultats de la requ�te sur la base de donn�es</summary>
    Private _Resultats As BilanBoucBovinElecCollection

#Region "Objets de type disposal"

    ''' <summary>
    ''' Resolved once in the constructor and used only for printing: it holds the Publipostage and
    ''' collects the records to print through Ajouter.
    ''' </summary>
    Private ReadOnly _UIWorker As IBilanBoucBovinElecUIWorker

#End Region

#Region "Constructeur(s)"

    ''' <summary>
    ''' GetRequiredService throws if no IBilanBoucBovinElecUIWorker is registered, so the form
    ''' cannot be built without one.
    ''' </summary>
    Public Sub New(ByVal services As IServiceProvider)
        MyBase.New(services)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' D�finir le worker
        _UIWorker = services.GetRequiredService(Of IBilanBoucBovinElecUIWorker)()
    End Sub

#End Region

    Private Sub For_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Positionner par d�faut le dernier semestre �coul�
        Dim maintenant As Date = Date.Now
        Dim dateDebut As Date
        Dim dateFin As Date
        ' In months 1 to 6 the default is the second half of the previous year (1 July to 31
        ' December of year Y-1). In months 7 to 12 it is the first half of the current year (1
        ' January to 30 June).
        If maintenant.Month <= 6 Then
            dateDebut = New Date(maintenant.Year - 1, 7, 1)
            dateFin = New Date(maintenant.Year - 1, 12, 31)
        Else
            dateDebut = New Date(maintenant.Year, 1, 1)
            dateFin = New Date(maintenant.Year, 6, 30)
        End If

        ' Placer les dates dans les contr�les de s�lection
        dtPickDebut.Value = dateDebut
        dtPickFin.Value = dateFin

        ' Effacer l'affichage
        EffacerResultats()

        ' Compter les �l�ments
        CompteElements()
    End Sub

    Private Sub btnFermer_Click(sender As Object, e As EventArgs) Handles btnFermer.Click
        Close()
    End Sub

#Region "Rechercher"

    Private Sub btnRechercher_Click(sender As Object, e As EventArgs) Handles btnRechercher.Click
        ' R�cup�rer et tester la saisie des dates
        Dim dateDebut As Date = dtPickDebut.Value
        Dim dateFin As Date = dtPickFin.Value

        ' Comparing with Nothing tests for the default Date value.
        If dateDebut = Nothing Then
            UserMessage.MessageCritical("Date de d�but de p�riode obligatoire", "La date de d�but de p�riode doit �tre renseign�e dans les crit�res de recherche.")
            Return
        End If
        If dateFin = Nothing Then
            UserMessage.MessageCritical("Date de fin de p�riode obligatoire", "La date de fin de p�riode doit �tre renseign�e dans les crit�res de recherche.")
            Return
        End If
        ' Equal dates are rejected as well, so a period of a single day cannot be searched.
        If dateFin <= dateDebut Then
            UserMessage.MessageCritical("Incoh�rence de dates de recherche", "La date de fin de p�riode ne peut �tre inf�rieure ou �gale � la date de d�but de p�riode dans les crit�res de recherche.")
            Return
        End If

        ' Lancer la recherche
        _Resultats = BilanBoucBovinElecCollection.Load(New GallaTor.Objets.References.Periode(dateDebut, dateFin), AddressOf HandleBaseFormEvents)

        ' Tester si on a trouv� des r�sultats ...
        If _Resultats Is Nothing OrElse _Resultats.Count = 0 Then
            ' Load may return Nothing, and EffacerResultats replaces it with an empty instance so
            ' the later Count reads still work.
            EffacerResultats()
            UserMessage.MessageInformation("Pas d'�l�ments trouv�s !", "Aucun �l�ment n'a �t� trouv� pour cette recherche.")
        Else
            ' Sinon placer dans le ramassage (from the first row: Mono's grid, rebuilding its rows, moves to the current row of the old list)
            dBindResultats.Position = 0
            dBindResultats.DataSource = _Resultats
            ' Passing False makes bound controls reread the item values without rebuilding the
            ' column layout.
            dBindResultats.ResetBindings(False)
        End If

        ' Compter les �l�ments
        CompteElements()
    End Sub

#End Region

#Region "Publipostage"

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click

        ' With no Publipostage, the click does nothing, and the cursor and counts are left as they
        ' are.
        If _UIWorker.Publipostage Is Nothing Then Return

        ' Se connecter au publipostage
        ConnectBaseFormEvents(_UIWorker.Publipostage)

        ' Suivre l'impression de chaque enregistrement
        AddHandler _UIWorker.Publipostage.RecordPrinted, AddressOf HandleRecordPrinted
        ' The Finally block detaches both connections even if Print throws, so later clicks do not
        ' stack duplicate RecordPrinted handlers.
        Try
            ' Only items whose Selected flag is set are added, in the order of the collection.
            For Each BoucleElec In _Resultats
                If BoucleElec.Selected Then _UIWorker.Ajouter(BoucleElec)
            Next

            ' Lancer le publipostage
            _UIWorker.Publipostage.Print(False)
        Finally
            ' Supprimer les connections � la fin de l'impression de la liasse
            DisconnectBaseFormEvents(_UIWorker.Publipostage)
            RemoveHandler _UIWorker.Publipostage.RecordPrinted, AddressOf HandleRecordPrinted
        End Try

        ' HandleRecordPrinted clears Selected on each printed record, so the new count can drop to
        ' zero and disable printing.
        CursorSetDefaut()
        CompteElements()

    End Sub

#End Region

#Region "Effacement de la liste"

    Private Sub btnEffacer_Click(sender As Object, e As EventArgs) Handles btnEffacer.Click
        EffacerResultats()
    End Sub

#End Region

#Region "MultiSels"

    Private Sub MultiSel_Liste_SelectAll(sender As Object, e As EventArgs) Handles MultiSel_Liste.SelectAll
        CursorSetHourglass()

        ' Turning off list-change notifications avoids one grid update per item; the single
        ' Refresh afterwards redraws the grid once.
        _Resultats.RaiseListChangedEvents = False
        _Resultats.SelectAll()
        _Resultats.RaiseListChangedEvents = True
        dGridMvt.Refresh()

        CompteElements()
        CursorSetDefaut()
    End Sub

    Private Sub MultiSel_Liste_SelectNone(sender As Object, e As EventArgs) Handles MultiSel_Liste.SelectNone
        CursorSetHourglass()

        ' Notifications are suspended here for the same reason as in SelectAll.
        _Resultats.RaiseListChangedEvents = False
        _Resultats.SelectNone()
        _Resultats.RaiseListChangedEvents = True
        dGridMvt.Refresh()

        CompteElements()
        CursorSetDefaut()
    End Sub

#End Region

#Region "Sélection des exploitations"

    Private Sub dGridMvt_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dGridMvt.CurrentCellDirtyStateChanged
        ' A checkbox edit is committed at once, so the bound Selected flag and the count change on
        ' the click instead of only when the cell loses focus.
        If TypeOf CType(sender, GallaTor.Winforms.KryptonToolkit.Controls.DataGridView).CurrentCell Is DataGridViewCheckBoxCell Then
            dGridMvt.CommitEdit(DataGridViewDataErrorContexts.Commit)
            CompteElements()
            dBindResultats.ResetCurrentItem()
        End If
    End Sub

#End Region

#Region "Gestion du compte des �l�ments"

    Protected Overrides Sub OnCompteElements(e As EventArgs)
        MyBase.OnCompteElements(e)

        ' An empty list shows zeros and disables printing. Otherwise, for example with 12 items
        ' and 3 checked, the status shows 12 and 3 and printing is enabled because 3 > 0.
        If _Resultats.Count = 0 Then
            StatusSetInfo(FormIcons.Information, "Nb �l�ments : {0}  -  Nb �l�ments s�lect. : {1}", 0, 0)

            btnPrint.Enabled = False
        Else
            Dim intNbLignesSelected As Integer = _Resultats.NombreTotalSelectionne

            StatusSetInfo(FormIcons.Information, "Nb �l�ments : {0}  -  Nb �l�ments s�lect. : {1}", _Resultats.Count, intNbLignesSelected)

            btnPrint.Enabled = (intNbLignesSelected > 0)
        End If

        ' Keeps the multi-selection control aware of how many rows it acts on.
        MultiSel_Liste.LinkedElementsCount = _Resultats.Count
    End Sub

    Private Sub EffacerResultats()
        _Resultats = BilanBoucBovinElecCollection.NewInstance()
        ' Binding to the type instead of the empty collection leaves the grid with its columns and
        ' no rows.
        dBindResultats.DataSource = GetType(BilanBoucBovinElec)
        CompteElements()
    End Sub

#End Region

#Region "Ex�cution de la requ�te"

    ''' <summary>
    ''' Shows status text while the query runs; BeginLoadDataAction below replaces it while the rows
    ''' are loaded.
    ''' </summary>
    Protected Overrides Sub BeginExecQueryAction(ByVal e As GallaTor.Data.BeginExecQueryEventArgs)
        MyBase.BeginExecQueryAction(e)
        StatusSetInfo(FormIcons.Loupe, "Recherche des �l�ments ...")
    End Sub

    Protected Overrides Sub BeginLoadDataAction(ByVal e As GallaTor.Data.BeginLoadDataEventArgs)
        MyBase.BeginLoadDataAction(e)
        StatusSetInfo(FormIcons.Import, "Chargement des �l�ments ...")
    End Sub

    Private Sub HandleRecordPrinted(sender As Object, e As GallaTor.Objets.Editions.EntityEventArgs(Of BilanBoucBovinElec))
        ' Unchecking each record once printed stops it from being sent again on the next print.
        If e.Current IsNot Nothing Then e.Current.Selected = False
    End Sub

#End Region

End Class

End Namespace
