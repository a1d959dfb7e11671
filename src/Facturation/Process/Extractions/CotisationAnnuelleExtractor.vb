Imports GallaTor.Data
Imports GallaTor.Data.SqlServer
Imports Lordaren.Core.Data
Imports Lordaren.Core.Entities
Imports Lordaren.Elevage.Objets.Arsoe
Imports Lordaren.Facturation.Objets
Imports Lordaren.InterServices.Objets
Imports Microsoft.Data.SqlClient

Namespace Facturation.Process.Extractions

    ''' <summary>
    ''' Creates the year's fees of a type of cotisation: one per herd that is a member at the end of the
    ''' year before the campaign, in the departments the type selects (and for bovines, of the dairy
    ''' categories asked), and has no fee of the type yet; or the fee of one herd. Each fee gets the
    ''' type's articles at their prices, counted from the herd's cattle, its billing address, its
    ''' billing mode (direct debit when authorised) and its invoice.
    ''' </summary>
    Public Class CotisationAnnuelleExtractor
        Implements IDisposable, IDataProcessingSource

        Public Event DataProcessing As EventHandler(Of DataProcessingEventArgs) Implements IDataProcessingSource.DataProcessing

        ''' <summary>The worker on the program's database the extraction writes the invoices with.</summary>
        Private ReadOnly _Worker As SqlDataWorker = NewLordarenDataWorker.NewInstance

        ''' <summary>The herds' numbers of the departments and categories asked (HCP: herds with no dairy category).</summary>
        Private Shared Function Cheptels(type As TypeCotisation, dateRecherche As Date, depts As String(), categories As String()) As List(Of String)
            Using w = Lordaren.Data.NewEdeDataWorker.NewInstance
                Dim p As New List(Of SqlParameter) From {New SqlParameter("@Date", dateRecherche)}
                Dim inList = Function(prefixe As String, valeurs As String()) String.Join(", ", valeurs.Select(Function(v, i)
                                                                                                                   p.Add(New SqlParameter("@" & prefixe & i, v))
                                                                                                                   Return "@" & prefixe & i
                                                                                                               End Function))
                Dim sql As String = "SELECT DISTINCT c.NumCheptel FROM Cheptel c JOIN Adhesion a ON a.NumCheptel = c.NumCheptel " &
                                    "LEFT JOIN CategorieCheptel k ON k.NumCheptel = c.NumCheptel " &
                                    "WHERE a.DateDebut <= @Date AND (a.DateFin IS NULL OR a.DateFin >= @Date)" &
                                    If(depts.Length = 0, "", " AND SUBSTRING(c.NumCheptel, 3, 2) IN (" & inList("D", depts) & ")") &
                                    If(categories Is Nothing, "", " AND COALESCE(k.Categorie, 'HCP') IN (" & inList("K", If(categories.Length = 0, {"-"}, categories)) & ")") &
                                    " ORDER BY c.NumCheptel"
                Return w.GetDataTable(Nothing, CommandType.Text, sql, p.ToArray()).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToList()
            End Using
        End Function

        ''' <summary>
        ''' The fees of <paramref name="type"/> for the herds of <paramref name="deptValRef"/> ("AL": 67 and 68),
        ''' at most <paramref name="nombreMax"/> of them (0: all); for bovines, only the categories ticked.
        ''' </summary>
        Public Function ExtraireCotisations(type As TypeCotisation, deptValRef As String, nombreMax As Integer,
                                            hcp As Boolean, cpl As Boolean, cpv As Boolean, cplv As Boolean) As CotisationCollection
            Dim depts As String() = If(deptValRef = "AL", {"67", "68"}, If(String.IsNullOrEmpty(deptValRef), New String() {}, {deptValRef}))
            Dim categories As String() = Nothing
            If type.CodeEspece = "BO" Then
                categories = {If(hcp, "HCP", Nothing), If(cpl, "CPL", Nothing), If(cpv, "CPV", Nothing), If(cplv, "CPLV", Nothing)}.Where(Function(c) c IsNot Nothing).ToArray()
            End If
            Dim existants As HashSet(Of String) = NumerosAvecCotisation(type)
            Dim numeros As IEnumerable(Of String) = Cheptels(type, DateRecherche(type), depts, categories).Where(Function(n) Not existants.Contains(n))
            If nombreMax > 0 Then numeros = numeros.Take(nombreMax)
            Return Creer(type, numeros.ToList())
        End Function

        ''' <summary>The fee of <paramref name="type"/> for <paramref name="cheptel"/>; Nothing when it has one already and <paramref name="allowDoublon"/> is not set.</summary>
        Public Function ExtraireCotisations(type As TypeCotisation, cheptel As Cheptel, allowDoublon As Boolean) As CotisationCollection
            If cheptel Is Nothing Then Return Nothing
            If Not allowDoublon AndAlso NumerosAvecCotisation(type).Contains(cheptel.NumeroCheptel) Then Return Nothing
            Return Creer(type, {cheptel.NumeroCheptel}.ToList())
        End Function

        ''' <summary>The herds are counted as they stand at the end of the year before the campaign.</summary>
        Private Shared Function DateRecherche(type As TypeCotisation) As Date
            Return If(type.CodeEspece = "OC" AndAlso type.DateRechercheActifOC <> Date.MinValue, type.DateRechercheActifOC, New Date(type.Campagne - 1, 12, 31))
        End Function

        Private Shared Function NumerosAvecCotisation(type As TypeCotisation) As HashSet(Of String)
            Using w = NewLordarenDataWorker.NewInstance
                Return New HashSet(Of String)(w.GetDataTable(Nothing, CommandType.Text, "SELECT NumeroTiers FROM Cotisation WHERE IdTypeCotisation = @Type",
                                                             New SqlParameter("@Type", type.IdTypeCotisation)).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
            End Using
        End Function

        Private Function Creer(type As TypeCotisation, numeros As List(Of String)) As CotisationCollection
            Dim result As New CotisationCollection
            For i As Integer = 0 To numeros.Count - 1
                RaiseEvent DataProcessing(Me, New DataLoadingEventArgs("Cotisation " & numeros(i), i))
                Dim cot As Cotisation = Cotisation.Nouvelle(type, Cheptel.Load(numeros(i)), DateRecherche(type))
                If cot.SaveToDatabase() Then
                    Facturer(cot, type)
                    result.Add(cot)
                End If
            Next
            RaiseEvent DataProcessing(Me, New EndLoadDataEventArgs("Cotisations", result.Count))
            Return result
        End Function

        ''' <summary>The fee's invoice, for the holder of the fee's number (added to the holders with the fee's billing address when unknown).</summary>
        Private Sub Facturer(cot As Cotisation, type As TypeCotisation)
            Dim w As SqlDataWorker = _Worker
                w.ExecuteNonQuery(CommandType.Text, "INSERT IGNORE INTO Tiers (NumeroTiers, TypeTiers, Denomination, Adresse, CodePostal, Commune) VALUES (@Num, @Type, @Nom, @Voie, @CodePostal, @Commune)",
                                  New SqlParameter("@Num", cot.IdentifiantTiers), New SqlParameter("@Type", CInt(TypeTiersEnum.Cheptel)), New SqlParameter("@Nom", If(cot.FactureDestinataire1, cot.IdentifiantTiers)),
                                  New SqlParameter("@Voie", cot.FactureAdresseVoie), New SqlParameter("@CodePostal", cot.FactureCodePostal), New SqlParameter("@Commune", cot.FactureCommune))
                w.ExecuteNonQuery(CommandType.Text,
                    "INSERT INTO Facture (IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal, IdCotisation) " &
                    "SELECT t.IdTiers, @Org, 'COT', (SELECT COALESCE(MAX(NumeroOrdre), 0) + 1 FROM Facture WHERE IdOrganisme = @Org), @Annee, @Prestation, 'Emise', @Total, @Id " &
                    "FROM Tiers t WHERE t.NumeroTiers = @Num",
                    New SqlParameter("@Org", cot.CodeOrganisme), New SqlParameter("@Annee", cot.Annee), New SqlParameter("@Prestation", type.Libelle),
                    New SqlParameter("@Total", cot.TotalTtc), New SqlParameter("@Id", cot.IdCotisation), New SqlParameter("@Num", cot.IdentifiantTiers))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _Worker.Dispose()
        End Sub

    End Class

End Namespace
