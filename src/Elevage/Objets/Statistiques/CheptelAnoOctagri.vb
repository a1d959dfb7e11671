Imports GallaTor.Data
Imports GallaTor.Objets.References
Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Elevage.Objets.Statistiques

    ''' <summary>What the staff did about an OCTAGRI anomaly (Aucun: nothing yet).</summary>
    Public Enum StatutAnoOctagri
        ''' <summary>
        ''' Statuses 1 to 6 are written to the Statut column as their number; Aucun is written as
        ''' NULL, which the Load filter for anomalies without a status tests for.
        ''' </summary>
        Aucun = 0
        Traite = 1
        Contacter = 2
        DossierEnvoye = 3
        Expertiser = 4
        VoirInterne = 5
        Ignorer = 6
    End Enum

    ''' <summary>
    ''' An anomaly found in OCTAGRI on a herd (table CheptelAnoOctagri), with the herd's holder (table
    ''' Tiers: name, commune, OCTAGRI code and page, species the herd keeps) and its status.
    ''' </summary>
    Public Class CheptelAnoOctagri

        ''' <summary>
        ''' The key that MarkStatut updates by.
        ''' </summary>
        Public Property IdAnomalie As Integer
        ''' <summary>
        ''' Also matched to Tiers.NumeroTiers; its third and fourth characters are the department
        ''' that Load filters on.
        ''' </summary>
        Public Property NumeroCheptel As String
        Public Property DateAnomalie As Date
        Public Property Categorie As String
        Public Property CodeAnomalie As String
        Public Property LibelleAnomalie As String
        Public Property NomEleveur As String
        Public Property CommuneEleveur As String
        Public Property CodeEntrepriseOctagri As String
        Public Property LienHttpOctagri As String
        ''' <summary>
        ''' From Tiers.EstActifBovins; EstOvins to EstVolailles come likewise from the EstActif
        ''' columns, EstVolailles from EstActifVolailleLapin.
        ''' </summary>
        Public Property EstBovins As Boolean
        Public Property EstOvins As Boolean
        Public Property EstCaprins As Boolean
        Public Property EstPorcins As Boolean
        Public Property EstVolailles As Boolean
        ''' <summary>
        ''' Set by Load from the column; within this class it is changed afterwards only by
        ''' MarkStatut.
        ''' </summary>
        Public Property Statut As StatutAnoOctagri

        ''' <summary>The herd number in groups: "FR68001001" gives "FR 68 001 001".</summary>
        Public ReadOnly Property CheptelFormatted As String
            Get
                ' The groups are 2, 2, 3 and 3 characters; Nothing or any length other than 10 is
                ' returned unchanged.
                If NumeroCheptel Is Nothing OrElse NumeroCheptel.Length <> 10 Then Return NumeroCheptel
                Return String.Join(" ", NumeroCheptel.Substring(0, 2), NumeroCheptel.Substring(2, 2), NumeroCheptel.Substring(4, 3), NumeroCheptel.Substring(7, 3))
            End Get
        End Property

        Public ReadOnly Property CodeAnomalieString As String
            Get
                Return CodeAnomalie
            End Get
        End Property

        ''' <summary>The status column's value: ticked once a status is set.</summary>
        Public ReadOnly Property IconeStatut As Boolean
            Get
                ' True for every status but Aucun, so any of the six statuses ticks the column.
                Return Statut <> StatutAnoOctagri.Aucun
            End Get
        End Property

        ''' <summary>
        ''' This property and the four after it return the matching Est flag unchanged.
        ''' </summary>
        Public ReadOnly Property IconeEstBovins As Boolean
            Get
                Return EstBovins
            End Get
        End Property

        Public ReadOnly Property IconeEstOvins As Boolean
            Get
                Return EstOvins
            End Get
        End Property

        Public ReadOnly Property IconeEstCaprins As Boolean
            Get
                Return EstCaprins
            End Get
        End Property

        Public ReadOnly Property IconeEstPorcins As Boolean
            Get
                Return EstPorcins
            End Get
        End Property

        Public ReadOnly Property IconeEstVolailles As Boolean
            Get
                Return EstVolailles
            End Get
        End Property

#Region " Statut "

        ''' <summary>
        ''' Clears the status; when saved, Aucun writes NULL to the row.
        ''' </summary>
        Public Function OterStatut(save As Boolean) As Boolean
            Return MarkStatut(StatutAnoOctagri.Aucun, save)
        End Function

        ''' <summary>
        ''' Each wrapper here passes its own status to MarkStatut; with save False it only changes
        ''' the object.
        ''' </summary>
        Public Function MarkStatutTraite(save As Boolean) As Boolean
            Return MarkStatut(StatutAnoOctagri.Traite, save)
        End Function

        Public Function MarkStatutContacter(save As Boolean) As Boolean
            Return MarkStatut(StatutAnoOctagri.Contacter, save)
        End Function

        Public Function MarkStatutDossierEnvoye(save As Boolean) As Boolean
            Return MarkStatut(StatutAnoOctagri.DossierEnvoye, save)
        End Function

        Public Function MarkStatutExpertiser(save As Boolean) As Boolean
            Return MarkStatut(StatutAnoOctagri.Expertiser, save)
        End Function

        Public Function MarkStatutVoirInterne(save As Boolean) As Boolean
            Return MarkStatut(StatutAnoOctagri.VoirInterne, save)
        End Function

        Public Function MarkStatutIgnorer(save As Boolean) As Boolean
            Return MarkStatut(StatutAnoOctagri.Ignorer, save)
        End Function

        ''' <summary>
        ''' Sets the status and, when <paramref name="save"/>, writes it to the database; False when the
        ''' anomaly's row could not be updated (the status then stays as it was).
        ''' </summary>
        Private Function MarkStatut(nouveau As StatutAnoOctagri, save As Boolean) As Boolean
            ' Without save, no database call is made and the method returns True.
            If save Then
                Try
                    Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                        ' The UPDATE and a COUNT run as one batch, and the count confirms that a
                        ' row with this IdAnomalie exists, whatever the update changed. Aucun is
                        ' sent as DBNull so the column becomes NULL; other statuses go as their
                        ' number, e.g. Expertiser as 4.
                        Dim dt As DataTable = worker.GetDataTable(Nothing, CommandType.Text,
                            "UPDATE CheptelAnoOctagri SET Statut = @Statut WHERE IdAnomalie = @Id; SELECT COUNT(*) AS N FROM CheptelAnoOctagri WHERE IdAnomalie = @Id",
                            New SqlParameter("Statut", If(nouveau = StatutAnoOctagri.Aucun, CObj(DBNull.Value), CInt(nouveau))),
                            New SqlParameter("Id", IdAnomalie))
                        ' CLng accepts the count whatever integer type the driver returns. A count
                        ' other than 1, such as 0 for an anomaly no longer in the table, returns
                        ' False before Statut is touched.
                        If CLng(dt.Rows(0)("N")) <> 1 Then Return False
                    End Using
                Catch ex As Exception When TypeOf ex Is MySqlConnector.MySqlException OrElse TypeOf ex Is InvalidOperationException
                    Return False
                End Try
            End If
            ' Reached when not saving or after the row was confirmed, so with save the object
            ' changes only once the database step succeeded.
            Statut = nouveau
            Return True
        End Function

#End Region

    End Class

    ''' <summary>A bindable list of OCTAGRI anomalies.</summary>
    Public Class CheptelAnoOctagriCollection
        Inherits BindingList(Of CheptelAnoOctagri)

        Public Shared Function NewInstance() As CheptelAnoOctagriCollection
            Return New CheptelAnoOctagriCollection
        End Function

        ''' <summary>
        ''' The anomalies of the herds of <paramref name="departement"/> (every one for AllFrance), only
        ''' those without a status when <paramref name="sansStatut"/>, of the herds keeping a species asked
        ''' for (<paramref name="aucune"/>: herds that keep none), by herd number.
        ''' </summary>
        Public Shared Function Load(departement As Departement, sansStatut As Boolean, bovins As Boolean, ovins As Boolean,
                                    caprins As Boolean, porcins As Boolean, volailles As Boolean, aucune As Boolean,
                                    handler As EventHandler(Of DataProcessingEventArgs)) As CheptelAnoOctagriCollection
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                ' A department of -1 turns that filter off; otherwise characters 3 and 4 of the
                ' herd number are compared with the department padded to two digits, so 5 becomes
                ' "05" and FR68001001 matches 68. With sansStatut only NULL statuses pass. A herd
                ' passes the species filter when it keeps any species asked for or, with aucune,
                ' when it keeps none; with every species flag and aucune False no row is returned.
                ' Rows come by herd number, then anomaly date.
                Dim dt As DataTable = worker.GetDataTable(handler, CommandType.Text,
                    "SELECT a.*, t.Denomination, t.Commune, t.CodeOctagri, t.LienHttpOctagri, t.EstActifBovins, t.EstActifOvins, " &
                    "t.EstActifCaprins, t.EstActifPorcins, t.EstActifVolailleLapin " &
                    "FROM CheptelAnoOctagri a JOIN Tiers t ON t.NumeroTiers = a.NumeroCheptel " &
                    "WHERE (@Dep = -1 OR SUBSTRING(a.NumeroCheptel, 3, 2) = LPAD(@Dep, 2, '0')) " &
                    "AND (@SansStatut = 0 OR a.Statut IS NULL) " &
                    "AND ((@Bov = 1 AND t.EstActifBovins) OR (@Ovi = 1 AND t.EstActifOvins) OR (@Cap = 1 AND t.EstActifCaprins) " &
                    "OR (@Porc = 1 AND t.EstActifPorcins) OR (@Vola = 1 AND t.EstActifVolailleLapin) " &
                    "OR (@Aucune = 1 AND NOT (t.EstActifBovins OR t.EstActifOvins OR t.EstActifCaprins OR t.EstActifPorcins OR t.EstActifVolailleLapin))) " &
                    "ORDER BY a.NumeroCheptel, a.DateAnomalie",
                    New SqlParameter("Dep", CInt(departement)), New SqlParameter("SansStatut", sansStatut),
                    New SqlParameter("Bov", bovins), New SqlParameter("Ovi", ovins), New SqlParameter("Cap", caprins),
                    New SqlParameter("Porc", porcins), New SqlParameter("Vola", volailles), New SqlParameter("Aucune", aucune))
                Dim result As New CheptelAnoOctagriCollection
                For Each r As DataRow In dt.Rows
                    ' Categorie, Commune, CodeOctagri, LienHttpOctagri and Statut go through
                    ' ValeurColonne; the other columns are converted directly and must hold a
                    ' value.
                    result.Add(New CheptelAnoOctagri With {
                        .IdAnomalie = CInt(r("IdAnomalie")), .NumeroCheptel = CStr(r("NumeroCheptel")),
                        .DateAnomalie = CDate(r("DateAnomalie")), .Categorie = ValeurColonne(Of String)(r, "Categorie"),
                        .CodeAnomalie = CStr(r("CodeAnomalie")), .LibelleAnomalie = CStr(r("LibelleAnomalie")),
                        .NomEleveur = CStr(r("Denomination")), .CommuneEleveur = ValeurColonne(Of String)(r, "Commune"),
                        .CodeEntrepriseOctagri = ValeurColonne(Of String)(r, "CodeOctagri"),
                        .LienHttpOctagri = ValeurColonne(Of String)(r, "LienHttpOctagri"),
                        .EstBovins = CBool(r("EstActifBovins")), .EstOvins = CBool(r("EstActifOvins")),
                        .EstCaprins = CBool(r("EstActifCaprins")), .EstPorcins = CBool(r("EstActifPorcins")),
                        .EstVolailles = CBool(r("EstActifVolailleLapin")),
                        .Statut = CType(ValeurColonne(Of Integer)(r, "Statut"), StatutAnoOctagri)})
                Next
                ' Returned inside Using, so the worker is disposed after the list is built.
                Return result
            End Using
        End Function

    End Class

End Namespace

Namespace Elevage.Objets.Statistiques.DictionarySpecialized

    ''' <summary>The species, by their code.</summary>
    Public Class EspeceDictionary
        Inherits Dictionary(Of String, String)

        Public Shared Function NewInstance() As EspeceDictionary
            ' A new dictionary is built on each call, so a caller's changes stay in its own copy.
            ' The five codes match the five species flags of CheptelAnoOctagri.
            Return New EspeceDictionary From {{"B", "Bovins"}, {"O", "Ovins"}, {"C", "Caprins"}, {"P", "Porcins"}, {"V", "Volailles"}}
        End Function

    End Class

End Namespace
