Imports Lordaren.Core.Data
Imports Lordaren.Core.Entities

Namespace InterServices.Objets

    ''' <summary>What a tiers selector may look for.</summary>
    Public Enum TiersFilterMode
        Eleveur
        Cheptel
        ETATS_CIVILS_VALIDES
    End Enum

    ''' <summary>A party the organisation deals with (a herd, a breeder...), known by its number.</summary>
    Public Class Tiers

        ''' <summary>The party's number as it is stored.</summary>
        Protected Overridable ReadOnly Property Numero As String
            Get
                Return NumeroTiers?.Numero
            End Get
        End Property

        ''' <summary>The number written in groups: "FR68001001" gives "FR 68 001 001".</summary>
        Public ReadOnly Property FormattedNumeroTiers As String
            Get
                If Numero Is Nothing OrElse Numero.Length <> 10 Then Return Numero
                Return String.Join(" ", Numero.Substring(0, 2), Numero.Substring(2, 2), Numero.Substring(4, 3), Numero.Substring(7, 3))
            End Get
        End Property

        Public Property IdTiers As Integer
        Public Property NumeroTiers As NumeroTiers
        Public Property InfoCheptel As InfoCheptel
        Public Property Denomination As String
        Public Property Adresse As String
        Public Property CodePostal As String
        Public Property Commune As String
        Public Property Pays As String
        Public Property Telephone As String
        Public Property Fax As String
        Public Property CodeOctagri As String
        Public Property LienHttpOctagri As String
        Public Property NomAgentCL As String
        Public Property EstActifBovins As Boolean
        Public Property EstActifOvins As Boolean
        Public Property EstActifCaprins As Boolean
        Public Property EstActifPorcins As Boolean
        Public Property EstActifVolailleLapin As Boolean

        ''' <summary>Name, address, country, phone and fax, one per line.</summary>
        Public ReadOnly Property AdresseCompleteAvecPaysTelFaxFormatted As String
            Get
                Dim lignes As New List(Of String) From {Denomination, Adresse, (CodePostal & " " & Commune).Trim(), Pays}
                If Not String.IsNullOrEmpty(Telephone) Then lignes.Add("Tél. : " & Telephone)
                If Not String.IsNullOrEmpty(Fax) Then lignes.Add("Fax : " & Fax)
                Return String.Join(Environment.NewLine, lignes.Where(Function(l) Not String.IsNullOrEmpty(l)))
            End Get
        End Property

        ''' <summary>A holder read from a row of the Tiers table.</summary>
        Friend Shared Function FromRow(r As DataRow) As Tiers
            Return New Tiers With {
                .IdTiers = ValeurColonne(Of Integer)(r, "IdTiers"),
                .NumeroTiers = New NumeroTiers(ValeurColonne(Of String)(r, "NumeroTiers"), CType(ValeurColonne(Of Integer)(r, "TypeTiers"), TypeTiersEnum)),
                .InfoCheptel = New InfoCheptel With {.EstFlaguePasseport = ValeurColonne(Of Boolean)(r, "EstFlaguePasseport")},
                .Denomination = ValeurColonne(Of String)(r, "Denomination"),
                .Adresse = ValeurColonne(Of String)(r, "Adresse"),
                .CodePostal = ValeurColonne(Of String)(r, "CodePostal"),
                .Commune = ValeurColonne(Of String)(r, "Commune"),
                .Pays = ValeurColonne(Of String)(r, "Pays"),
                .Telephone = ValeurColonne(Of String)(r, "Telephone"),
                .Fax = ValeurColonne(Of String)(r, "Fax"),
                .CodeOctagri = ValeurColonne(Of String)(r, "CodeOctagri"),
                .LienHttpOctagri = ValeurColonne(Of String)(r, "LienHttpOctagri"),
                .NomAgentCL = ValeurColonne(Of String)(r, "NomAgentCL"),
                .EstActifBovins = ValeurColonne(Of Boolean)(r, "EstActifBovins"),
                .EstActifOvins = ValeurColonne(Of Boolean)(r, "EstActifOvins"),
                .EstActifCaprins = ValeurColonne(Of Boolean)(r, "EstActifCaprins"),
                .EstActifPorcins = ValeurColonne(Of Boolean)(r, "EstActifPorcins"),
                .EstActifVolailleLapin = ValeurColonne(Of Boolean)(r, "EstActifVolailleLapin")}
        End Function

    End Class

    ''' <summary>A holder's number and kind.</summary>
    Public Class NumeroTiers

        Public Sub New(numero As String, typeTiers As TypeTiersEnum)
            Me.Numero = numero
            Me.TypeTiers = typeTiers
        End Sub

        Public ReadOnly Property Numero As String
        Public ReadOnly Property TypeTiers As TypeTiersEnum

        Public Overrides Function ToString() As String
            Return Numero
        End Function
    End Class

    ''' <summary>What is known of a holder's herd.</summary>
    Public Class InfoCheptel
        ''' <summary>The herd's passports are flagged (held back) for unpaid invoices.</summary>
        Public Property EstFlaguePasseport As Boolean
        ''' <summary>The herd's commune (INSEE code) and department.</summary>
        Public Property CodeInsee As String
        Public Property Departement As Integer
        ''' <summary>Where the herd's location was taken, and its longitude (X) and latitude (Y).</summary>
        Public Property CoordoneesLambertReference As String
        Public Property CoordoneesLambertX As String
        Public Property CoordoneesLambertY As String
    End Class


End Namespace
