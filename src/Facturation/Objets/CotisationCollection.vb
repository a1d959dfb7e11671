Imports GallaTor.Data
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References
Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>A list of fees, a user ticking those to act on.</summary>
    Public Class CotisationCollection
        Inherits EntityCollection(Of Cotisation)

        ''' <summary>
        ''' The fees of <paramref name="type"/> for <paramref name="annee"/>, by holder; restricted to the
        ''' herds of <paramref name="dept"/> (unless None or AllFrance), and by state: validated, cancelled, billed by
        ''' direct debit, titled (UseDefault: either); and of the breeders of the categories asked for (HCP,
        ''' CPL, CPV, CPLV), as FactureCollection.LoadCotisations.
        ''' </summary>
        Public Shared Function Load(annee As Annee, type As TypeCotisation, dept As Departement, validee As TriState, annulee As TriState,
                                    prelevement As TriState, titree As TriState, hcp As Boolean, cpl As Boolean,
                                    cpv As Boolean, cplv As Boolean, handler As EventHandler(Of DataProcessingEventArgs)) As CotisationCollection
            Dim filtre = Function(colonne As String, t As TriState) If(t = TriState.True, " AND " & colonne, If(t = TriState.False, " AND NOT " & colonne, ""))
            Dim categories As String() = {If(hcp, "'HCP'", Nothing), If(cpl, "'CPL'", Nothing), If(cpv, "'CPV'", Nothing), If(cplv, "'CPLV'", Nothing)}
            Dim sql As String = "SELECT c.* FROM Cotisation c LEFT JOIN Facture f ON f.IdCotisation = c.IdCotisation " &
                                "WHERE c.IdTypeCotisation = @Type AND c.Annee = @Annee" &
                                If(dept <= Departement.None, "", " AND SUBSTRING(c.NumeroTiers, 3, 2) = @Dept") &
                                filtre("c.CotisationValidee", validee) & filtre("c.FactureAnnule", annulee) &
                                filtre("(c.TypeFacture = 'P')", prelevement) & filtre("(f.NumeroTitre IS NOT NULL)", titree) &
                                " AND c.CategorieEleveur IN (" & String.Join(", ", categories.Where(Function(c) c IsNot Nothing).DefaultIfEmpty("''")) & ")" &
                                " ORDER BY c.NumeroTiers, c.IdCotisation"
            Dim result As New CotisationCollection
            Using w = NewLordarenDataWorker.NewInstance
                For Each r As DataRow In w.GetDataTable(handler, CommandType.Text, sql, New SqlParameter("@Type", type.IdTypeCotisation),
                                                        New SqlParameter("@Annee", annee.AnneeNumber), New SqlParameter("@Dept", CInt(dept).ToString("00"))).Rows
                    result.Add(Cotisation.FromRow(r))
                Next
            End Using
            Return result
        End Function

        ''' <summary>
        ''' The fees of <paramref name="type"/> to check, active and not put into billing (as the screen
        ''' says), by state (UseDefault: either): cancelled, billing their movements, with paper movements,
        ''' with electronic movements.
        ''' </summary>
        Public Shared Function LoadForVerif(type As TypeCotisation, annulee As TriState, factMvt As TriState, mvtPapier As TriState,
                                            mvtElectronique As TriState, handler As EventHandler(Of DataProcessingEventArgs)) As CotisationCollection
            Dim filtre = Function(colonne As String, t As TriState) If(t = TriState.True, " AND " & colonne, If(t = TriState.False, " AND NOT " & colonne, ""))
            Dim sql As String = "SELECT * FROM Cotisation WHERE IdTypeCotisation = @Type AND NOT FactureAnnule AND " & NonMiseEnFacturation & filtre("FactureAnnule", annulee) &
                                filtre("AvecFactMouvements", factMvt) & filtre("(NombreMouvementPapier > 0)", mvtPapier) &
                                filtre("(NombreMouvementElectronique > 0)", mvtElectronique) & " ORDER BY NumeroTiers, IdCotisation"
            Dim result As New CotisationCollection
            Using w = NewLordarenDataWorker.NewInstance
                For Each r As DataRow In w.GetDataTable(handler, CommandType.Text, sql, New SqlParameter("@Type", type.IdTypeCotisation)).Rows
                    result.Add(Cotisation.FromRow(r))
                Next
            End Using
            Return result
        End Function

        ''' <summary>The fee's invoice (if any) is not put into billing.</summary>
        Friend Const NonMiseEnFacturation As String =
            "NOT EXISTS (SELECT 1 FROM Facture f WHERE f.IdCotisation = Cotisation.IdCotisation AND f.DateMiseFacturation IS NOT NULL)"

    End Class

End Namespace
