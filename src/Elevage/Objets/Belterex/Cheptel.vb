Imports Microsoft.Data.SqlClient
Imports Lordaren.Core.Data
Imports Lordaren.Data
Imports Lordaren.Core.Entities
Imports Lordaren.InterServices.Objets

Namespace Elevage.Objets.Belterex

    ''' <summary>A herd of the EDE database, with its commune and location.</summary>
    Public Class Cheptel
        Inherits Tiers

        ''' <summary>The herd number (the tiers number of a herd).</summary>
        Public ReadOnly Property NumeroCheptel As NumeroTiers
            Get
                ' Returns the inherited NumeroTiers itself; the herd has no number of its own
                ' apart from it.
                Return NumeroTiers
            End Get
        End Property

        ''' <summary>The herds whose number or name holds <paramref name="texte"/>, by number.</summary>
        Public Shared Function Search(texte As String) As List(Of Cheptel)
            ' The text is trimmed, then wrapped in %, so " 12 " searches "%12%". Nothing or blanks
            ' give "%%", which lists every herd, and a % or _ typed in texte keeps its LIKE
            ' meaning.
            Dim motif As String = "%" & Trim(texte) & "%"
            Using ewd As NewLordarenDataWorker = NewEdeDataWorker.NewInstance
                Dim dt As DataTable = ewd.GetDataTable(Nothing, CommandType.Text,
                    "SELECT c.NumCheptel, c.Nom, i.CodeInsee, i.Commune, i.Departement, i.CoordLambertReference, " &
                    "i.CoordLambertX, i.CoordLambertY FROM Cheptel c LEFT JOIN InfoCheptel i ON i.NumCheptel = c.NumCheptel " &
                    "WHERE c.NumCheptel LIKE @Motif OR c.Nom LIKE @Motif ORDER BY c.NumCheptel",
                    New SqlParameter("Motif", motif))
                ' ToList runs inside the Using, so every row becomes a Cheptel before the worker
                ' is disposed.
                Return dt.Rows.Cast(Of DataRow)().Select(Function(r) FromRow(r)).ToList()
            End Using
        End Function

        Private Shared Function FromRow(r As DataRow) As Cheptel
            Dim c As New Cheptel With {
                .NumeroTiers = New NumeroTiers(CStr(r("NumCheptel")), TypeTiersEnum.Cheptel),
                .Denomination = CStr(r("Nom"))}
            ' CodeInsee is NULL when the LEFT JOIN finds no InfoCheptel row, and the herd then has
            ' neither Commune nor InfoCheptel. When CodeInsee is there, Commune and Departement
            ' are read without a NULL check, while each coordinate may be NULL and becomes
            ' Nothing.
            If Not IsDBNull(r("CodeInsee")) Then
                c.Commune = CStr(r("Commune"))
                c.InfoCheptel = New InfoCheptel With {
                    .CodeInsee = CStr(r("CodeInsee")),
                    .Departement = CInt(r("Departement")),
                    .CoordoneesLambertReference = If(IsDBNull(r("CoordLambertReference")), Nothing, CStr(r("CoordLambertReference"))),
                    .CoordoneesLambertX = If(IsDBNull(r("CoordLambertX")), Nothing, CStr(r("CoordLambertX"))),
                    .CoordoneesLambertY = If(IsDBNull(r("CoordLambertY")), Nothing, CStr(r("CoordLambertY")))}
            End If
            Return c
        End Function

    End Class

End Namespace
