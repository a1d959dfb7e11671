Imports GallaTor.Data
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References
Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Elevage.Objets.ControlePerfLait

    ''' <summary>The yearly activity bilans of the milk-recording agents.</summary>
    Public Class BilanAnnuelActiviteCLCollection
        Inherits SelectableCollection(Of BilanAnnuelActiviteCL)

        ''' <summary>How many items are ticked.</summary>
        Public ReadOnly Property NombreTotalSelectionne As Integer
            Get
                Return Items.Where(Function(i) i.Selected).Count()
            End Get
        End Property

        ''' <summary>
        ''' The bilans of <paramref name="annee"/> of the agents who recorded activity in it, by name. The months
        ''' counted run up to the last one begun (all of a past year, none of a year to come); when
        ''' <paramref name="exclureMoisCourant"/>, the current month is left out as well.
        ''' </summary>
        Public Shared Function Load(annee As Annee, exclureMoisCourant As Boolean,
                                    handler As EventHandler(Of DataProcessingEventArgs)) As BilanAnnuelActiviteCLCollection
            Dim aujourdhui As Date = Date.Today
            Dim dernierMois As Integer = 12
            If annee.AnneeNumber > aujourdhui.Year Then dernierMois = 0
            If annee.AnneeNumber = aujourdhui.Year Then dernierMois = aujourdhui.Month - If(exclureMoisCourant, 1, 0)
            Dim jours As Integer() = InfoAnneeCL.JoursOuvres(annee.AnneeNumber)

            Dim dt As DataTable
            Using wd As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                dt = wd.GetDataTable(handler, CommandType.Text,
                    "SELECT c.IdControleur, c.Nom, c.Prenom, c.Zone, c.DureeJournaliere, MONTH(a.DateActivite) AS Mois, SUM(a.Duree) AS Heures
                     FROM ControleurLaitier c JOIN ActiviteCL a ON a.IdControleur = c.IdControleur
                     WHERE YEAR(a.DateActivite) = @Annee
                     GROUP BY c.IdControleur, c.Nom, c.Prenom, c.Zone, c.DureeJournaliere, MONTH(a.DateActivite)
                     ORDER BY c.Nom, c.Prenom, c.IdControleur, Mois",
                    New SqlParameter("Annee", annee.AnneeNumber))
            End Using

            Dim bilans As New BilanAnnuelActiviteCLCollection
            For Each agent In dt.Rows.Cast(Of DataRow)().GroupBy(Function(r) CInt(r("IdControleur")))
                Dim premiere As DataRow = agent.First()
                Dim heures(12) As Decimal
                Dim dues(12) As Decimal
                For Each row As DataRow In agent
                    heures(CInt(row("Mois"))) = CDec(row("Heures"))
                Next
                For m As Integer = 1 To 12
                    dues(m) = jours(m) * CDec(premiere("DureeJournaliere"))
                Next
                bilans.Add(New BilanAnnuelActiviteCL(agent.Key, String.Format("{0} {1}", premiere("Nom"), premiere("Prenom")).Trim(),
                                                     premiere("Zone").ToString(), heures, dues, dernierMois))
            Next
            Return bilans
        End Function

    End Class

End Namespace
