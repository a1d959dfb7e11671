Imports GallaTor.Data
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Elevage.Objets
Imports Lordaren.Elevage.Objets.Arsoe
Imports Lordaren.Elevage.Objets.Statistiques
Imports Lordaren.Winforms.KryptonToolkit.Controls
Imports System.IO

Namespace Elevage.Winforms.KryptonToolkit.Forms.Statistiques
Public NotInheritable Class ImportationCalculUbe

    Private _DonneesGeremie As ImportCalculUbeCollection

    Public Sub New(services As IServiceProvider)
        MyBase.New(services)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

    Private Sub For_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Il faut charger les listes.

        ctlAnnee.FillAnnees(2008, Date.Now.Year - 1)

        ' Department choices come from this zone.
        ctlDepartement.InitializeFromZone(Departement.Ardeche)

        ' Only .xls files are offered in the open-file dialog.
        TxtFile_FichierUbeGeremie.Filter = "Fichier Excel (*.xls)|*.xls"

    End Sub

#Region "Gestion des sélections"

    ' Traitement du changement d'état de la case à cocher.
    ' On applique instantanément la résolution
    Private Sub dGrid_Cotisations_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) _
        Handles dGrid_Cotisations.CurrentCellDirtyStateChanged

        ' Si on n'est pas dans une case à cocher on ne fait rien
        If TypeOf CType(sender, DataGridView).CurrentCell Is DataGridViewCheckBoxCell Then

            ' ON DOIT VALIDER LA VALEUR !!!!!
            dGrid_Cotisations.CommitEdit(DataGridViewDataErrorContexts.Commit)

            ' On compte les sélections
            CompteElements()

            ' On reset l'élément courant pour éviter un << on ne peut plus bouger >>
            dBind_DonneesUbeGeremie.ResetCurrentItem()

        End If

    End Sub

#End Region

    Private Sub Btn_Fermer_Click(sender As Object, e As EventArgs) _
        Handles Btn_Fermer.Click
        Close()
    End Sub

    Private Sub Btn_Rechercher_Click(sender As Object, e As EventArgs) _
        Handles Btn_Rechercher.Click
        LoadDonneesBrutesUBE()
    End Sub

    Private Sub Btn_Integration_Click(sender As Object, e As EventArgs) _
        Handles Btn_Integration.Click

        IntegrationDonnees()

    End Sub

    ''' <summary>
    ''' Efface la liste des données à afficher, parce que l'on désire afficher rien du tout.
    ''' Utilisé quand on veut nettoyer la liste, à la fermeture ou à l'ouverture de la fenêtre, ou bien en cas d'erreur.
    ''' </summary>
    Private Sub ClearListe()

        ' Il n'y a pas de données d'affichées !!!!
        dBind_DonneesUbeGeremie.DataSource = GetType(ImportCalculUbe)

        ' Pour éviter que rien ne se passe si jamais on arrive sur cette fenêtre.
        _DonneesGeremie = ImportCalculUbeCollection.NewInstance

        ' Il faut compter les données !
        CompteElements()

    End Sub


    ''' <summary>
    ''' Procédure principale de récupération des données de la feuille avec bilan brut Ube.
    ''' </summary>
    Private Sub LoadDonneesBrutesUBE()

        ' Vérifie si tous les paramètres sont renseignés
        ' Controles des donnees
        If ctlDepartement.Departement = Departement.None Then
            ' The department is required before loading because the rows are filtered on it.
            UserMessage.MessageCritical("Département non défini !",
                                        "Le département correspondant aux cheptels du fichier doit être défini .")
            Exit Sub
        End If

        ' Also rejects an empty path, since no file exists for it.
        If Not File.Exists(TxtFile_FichierUbeGeremie.NomFichier) Then
            UserMessage.MessageCritical("Erreur d'accès au fichier Excel !",
                                        "Le chemin d'accès au fichier Excel n'est pas défini ou est non valide.")
            Exit Sub
        End If

        ' Controles passes

        CursorSetHourglass()

        ' Première chose, on récupère la liste des données brutes.
        Dim Donnees As ImportCalculUbeCollection = Nothing

        Try
            ' The hourglass set just above is reset on the error path before the message box is
            ' shown.
            Donnees = ImportCalculUbeCollection.Load(TxtFile_FichierUbeGeremie.NomFichier,
                                                     Txt_NomFeuille.Text,
                                                     AddressOf HandleBaseFormEvents)
        Catch ex As TypeLoadException
            CursorSetDefaut()
            UserMessage.MessageCritical("Format de fichier incorrect !",
                                        "Certaines données du fichier Excel d'importation sont absentes ou non valides pour l'importation." &
                                        Environment.NewLine & Environment.NewLine & "ERREUR INTERNE :" & Environment.NewLine &
                                        ex.InnerException.Message)
            Exit Sub
        End Try

        ' A load that returns nothing also empties the grid and resets the count.
        If Donnees Is Nothing Then
            ClearListe()

        Else

            ' Là, c'est le traitement de la donnée chargée afin de mieux la mettre en valeur ...

            Dim ListeTriee = From ube As ImportCalculUbe In Donnees
                             Where ube.Departement = ctlDepartement.Departement
                             Select ube
                             Order By ube.NumeroCheptel

            ' A file with no row for the chosen department shows an empty list rather than rows
            ' from other departments.
            If Not ListeTriee.Any Then
                ClearListe()
            Else

                ' CREATION DES DONNEES
                _DonneesGeremie = ImportCalculUbeCollection.NewInstance(ListeTriee)

                ' Par defaut, toutes les donnees sont selectionnees.
                _DonneesGeremie.SelectAll()
                ' Every row starts selected, so the integration button is enabled as soon as data
                ' is shown and a sheet name is typed.
                dBind_DonneesUbeGeremie.Position = 0
                dBind_DonneesUbeGeremie.DataSource = _DonneesGeremie

            End If

        End If

        ' Recounting here refreshes the status bar and the integration button state after every
        ' load, empty or not.
        CompteElements()

        CursorSetDefaut()

    End Sub

    ' Procédure principale d'intégration des données dans la table MIL_UBE
    Private Sub IntegrationDonnees()

        ' Confirmation is asked before checking the selection or the year; answering No leaves the
        ' database untouched.
        If UserMessage.MessageQuestion(MessageQuestionType.YesNo,
                                       "Importer les données de GEREMIE ?",
                                       "Vous êtes sur le point d'importer les données UBE de GEREMIE pour le département " &
                                       "{0} pour {1}. Cette procédure écrasera les données importées précédemment pour " &
                                       "ce département et cette année." & Environment.NewLine &
                                       "Voulez-vous vraiment continuer ?",
                                       ctlDepartement.LibelleDepartement,
                                       ctlAnnee.Annee) = UserMessageResponse.No Then
            Exit Sub
        End If

        ' Nombre de données importées :
        Dim NombreImporte As Integer = 0

        ' On s'assure que :
        ' 1. Qu'on a selectionne au moins une donnee.
        If _DonneesGeremie.SelectedItems.Count <> 0 AndAlso ctlAnnee.Annee IsNot Nothing Then

            ' Nothing below runs without at least one selected row and a chosen year, so the
            ' delete cannot run on an empty import.
            CursorSetHourglass()

            ' On supprime avant tout les données
            Dim Premiere As Boolean = True

            ' Gestion d'une transaction
            Dim dbTransaction As IDatabaseTransaction = ImportCalculUbe.UbeStorage
            Dim tempGuid As Guid

            ' Si une transaction est déjà lancée, on ne prend pas la main dessus
            If Not dbTransaction.IsTransactionRunning Then
                ' on lance la transaction
                tempGuid = dbTransaction.BeginTransaction
            End If

            ' Boucle d'importation des données
            For Each donnee As ImportCalculUbe In _DonneesGeremie

                ' The department's existing data for the year is deleted once, on the first pass
                ' of the loop, before any row is saved and inside the same transaction. It runs
                ' whether or not that first row is selected, so a rollback is the only way to get
                ' the old data back.
                If Premiere Then
                    ' On devra vérifier pour ce département et cette année si toutes les données 
                    ' on été supprimées
                    If Not donnee.DeleteCalculUbe(ctlAnnee.Annee.ToOldAnnee,
                                                  ctlDepartement.Departement) Then
                        ' GRAVE !!! ERREUR DE SUPPRESSION
                        GoTo ErreurImport
                    End If

                    ' Later iterations skip the delete; moving this flag would delete rows saved
                    ' earlier in the same run.
                    Premiere = False

                End If

                ' Seules les données du département défini précédemment sont importées
                If donnee.Selected And donnee.Departement = ctlDepartement.Departement Then

                    ' Initialisation de l'année
                    donnee.Annee = ctlAnnee.Annee.ToOldAnnee

                    ' Enregistrement de la donnee.
                    If donnee.SaveToDatabase() Then
                        ' Counts only rows actually written; unselected rows and rows of other
                        ' departments are not counted. The total is shown in the final message.
                        NombreImporte += 1
                    Else
                        ' One failed save aborts the whole import, and the rollback then undoes
                        ' the delete as well as every row already saved.
                        GoTo ErreurImport
                    End If

                End If

            Next

            GoTo ImportOK

' Reached from a failed delete or a failed save. The list is not cleared, so the user can retry
' without reloading the file.
ErreurImport:

            ' L'importation n'a pas été complète ...
            CursorSetDefaut()

            UserMessage.MessageCritical("IMPORTATION EN ERREUR !",
                                        "L'importation des données UBE de GEREMIE pour le département {0} en {1} n'a pas pû se faire suite à une erreur.",
                                        ctlDepartement.LibelleDepartement,
                                        ctlAnnee.Annee.Notation4Chiffres)

            ' Ici on traite le roll back !
            dbTransaction.RollbackTransaction(tempGuid)
            Exit Sub


' Reached only when every selected row was saved; the commit makes the delete and the inserts
' permanent together.
ImportOK:

            dbTransaction.CommitTransaction(tempGuid)

            ' Effacer la liste !
            ClearListe()

            ' L'importation est finie.
            CursorSetDefaut()

            UserMessage.MessageInformation("IMPORTATION TERMINEE !",
                                           "L'importation des donnée UBE de GEREMIE pour le département {0} en {1} est terminée. Cette importation a généré {2} enregistrements.",
                                           ctlDepartement.LibelleDepartement,
                                           ctlAnnee.Annee.Notation4Chiffres,
                                           NombreImporte)
        End If


    End Sub

#Region "Comptage des données"

    ''' <summary>
    ''' The integration button needs at least one selected row and a non-empty sheet name. With no
    ''' data loaded it stays disabled, whatever the selection.
    ''' </summary>
    Protected Overrides Sub OnCompteElements(e As EventArgs)

        ' Déclenche la méthode parente
        MyBase.OnCompteElements(e)

        ' Le nombre d'éléments importés, suivant s'il y a ou pas des données.
        If _DonneesGeremie Is Nothing OrElse _DonneesGeremie.Count = 0 Then

            ' Pas de données
            StatusSetInfo(FormIcons.Information, "Nb données Ube de GEREMIE récupérées : {0}", 0)

            ' on cache le bouton d'intégration
            Btn_Integration.Enabled = False

        Else

            ' Il y a des données
            StatusSetInfo(FormIcons.Information,
                          "Nb données Ube de GEREMIE récupérées : {0}",
                          _DonneesGeremie.Count)

            ' Le bouton d'intégration des données est en fonction des sélections
            Btn_Integration.Enabled = ((_DonneesGeremie.NombreTotalSelectionne > 0) _
                                      And
                                      (Not String.IsNullOrEmpty(Txt_NomFeuille.Text)))

        End If

    End Sub

#End Region

#Region "Chargement des données"

    Protected Overrides Sub BeginLoadDataAction(e As BeginLoadDataEventArgs)

        MyBase.BeginLoadDataAction(e)
        StatusSetInfo(FormIcons.Import, "Chargement des données Ube de GEREMIE ...")

    End Sub

    Protected Overrides Sub DataLoadingAction(e As DataLoadingEventArgs)

        MyBase.DataLoadingAction(e)
        StatusSetInfo(FormIcons.Import, "Chargement des données Ube de GEREMIE en cours ...")

    End Sub

    ''' <summary>
    ''' The final status text is written before the base class finishes the load.
    ''' </summary>
    Protected Overrides Sub EndLoadDataAction(e As EndLoadDataEventArgs)

        StatusSetInfo(FormIcons.Import, "Chargement des données Ube de GEREMIE terminé.")
        MyBase.EndLoadDataAction(e)

    End Sub

#End Region

#Region "Sélection de Département"

    Private Sub ctlDepartement_DepartementChanged(sender As Object, e As EventArgs) _
        Handles ctlDepartement.DepartementChanged

        ' Loaded rows were filtered on the previous department. Clearing the list keeps the grid
        ' and the integration step consistent with the department now shown.
        ClearListe()

    End Sub

#End Region

End Class
End Namespace
