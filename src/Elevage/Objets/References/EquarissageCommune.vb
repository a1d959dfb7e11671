Imports Microsoft.Data.SqlClient
Imports Lordaren.Core.Data
Imports Lordaren.Data
Imports Lordaren.InterServices.Objets

Namespace Elevage.Objets.References

    ''' <summary>The rendering plant that serves a commune on a given day.</summary>
    Public Class EquarissageCommune

        ''' <summary>
        ''' Read from InfoCheptel; left Nothing when the herd number is not found.
        ''' </summary>
        Public Property CodeInsee As String
        ''' <summary>The plant, or Nothing when none serves the commune that day.</summary>
        Public Property EtablissementEquarissage As EquarissageEtablissement

        ''' <summary>The plant that serves, on <paramref name="dateReference"/>, the commune of herd <paramref name="numeroCheptel"/>.</summary>
        Public Shared Function Load(numeroCheptel As NumeroTiers, dateReference As Date) As EquarissageCommune
            Using ewd As NewLordarenDataWorker = NewEdeDataWorker.NewInstance
                ' Both joins are LEFT joins, so the herd's row comes back even when no plant
                ' serves its commune on the date, with the e.* columns all NULL. A period matches
                ' when it started on or before the date and has no end or ends on or after it;
                ' when several match, the one with the latest start is kept.
                Dim dt As DataTable = ewd.GetDataTable(Nothing, CommandType.Text,
                    "SELECT i.CodeInsee, e.* FROM InfoCheptel i " &
                    "LEFT JOIN EquarissageCommune ec ON ec.CodeInsee = i.CodeInsee AND ec.DateDebut <= @DateRef " &
                    "AND (ec.DateFin IS NULL OR ec.DateFin >= @DateRef) " &
                    "LEFT JOIN EquarissageEtablissement e ON e.IdEtablissement = ec.IdEtablissement " &
                    "WHERE i.NumCheptel = @NumCheptel ORDER BY ec.DateDebut DESC LIMIT 1",
                    New SqlParameter("NumCheptel", numeroCheptel.Numero), New SqlParameter("DateRef", dateReference))
                Dim result As New EquarissageCommune
                ' An unknown herd gives an empty result, with CodeInsee and the plant both
                ' Nothing.
                If dt.Rows.Count = 0 Then Return result
                Dim r As DataRow = dt.Rows(0)
                result.CodeInsee = CStr(r("CodeInsee"))
                ' IdEtablissement is NULL when no period or plant matched; otherwise FromRow reads
                ' the plant's columns from this same row.
                If Not IsDBNull(r("IdEtablissement")) Then result.EtablissementEquarissage = EquarissageEtablissement.FromRow(r)
                Return result
            End Using
        End Function

    End Class

    ''' <summary>A rendering plant (équarrisseur) and the people to call there.</summary>
    Public Class EquarissageEtablissement

        Public Property IdEtablissement As Integer
        Public Property NomEtablissement As String
        ''' <summary>
        ''' The plant's own holding number, shown unchanged by LibelleNumeroCheptel.
        ''' </summary>
        Public Property NumeroCheptel As String
        Public Property SiteWeb As String
        Public Property NumeroServeurVocal As String
        Public Property NumeroAssistance As String
        Public Property Notes As String
        Public Property NomResponsable As String
        Public Property TelephoneResponsable As String
        Public Property MailResponsable As String
        Public Property EstSifdda As Boolean
        Public Property EstAtemax As Boolean

        ''' <summary>The plant's own holding number, as shown.</summary>
        Public ReadOnly Property LibelleNumeroCheptel As String
            Get
                ' Returned as stored, with no formatting.
                Return NumeroCheptel
            End Get
        End Property

        ''' <summary>The web site as a link (http:// added when missing), or Nothing.</summary>
        Public ReadOnly Property LienHttpSiteWeb As String
            Get
                If String.IsNullOrWhiteSpace(SiteWeb) Then Return Nothing
                Return If(SiteWeb.Contains("://"), SiteWeb, "http://" & SiteWeb)
            End Get
        End Property

        ''' <summary>A mailto: link to the person in charge, or Nothing.</summary>
        Public ReadOnly Property LienMailResponsable As String
            Get
                ' An empty or blank address gives Nothing rather than a bare mailto:.
                If String.IsNullOrWhiteSpace(MailResponsable) Then Return Nothing
                Return "mailto:" & MailResponsable
            End Get
        End Property

        Friend Shared Function FromRow(r As DataRow) As EquarissageEtablissement
            ' Text columns that may be NULL go through s, which turns DBNull into Nothing.
            ' IdEtablissement and the two flags are converted directly, so the row must hold them;
            ' Load calls this only after checking IdEtablissement.
            Dim s = Function(name As String) If(IsDBNull(r(name)), Nothing, CStr(r(name)))
            Return New EquarissageEtablissement With {
                .IdEtablissement = CInt(r("IdEtablissement")), .NomEtablissement = s("NomEtablissement"),
                .NumeroCheptel = s("NumeroCheptel"), .SiteWeb = s("SiteWeb"), .NumeroServeurVocal = s("NumeroServeurVocal"),
                .NumeroAssistance = s("NumeroAssistance"), .Notes = s("Notes"), .NomResponsable = s("NomResponsable"),
                .TelephoneResponsable = s("TelephoneResponsable"), .MailResponsable = s("MailResponsable"),
                .EstSifdda = CBool(r("EstSifdda")), .EstAtemax = CBool(r("EstAtemax"))}
        End Function

    End Class

End Namespace
