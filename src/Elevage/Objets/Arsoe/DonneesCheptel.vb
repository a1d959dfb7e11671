Imports Lordaren.Core.Data
Imports Lordaren.Data
Imports Microsoft.Data.SqlClient

Namespace Elevage.Objets.Arsoe

    ''' <summary>Reads the EDE database for the figures a fee is computed from.</summary>
    Friend Module LectureEde

        ''' <summary>The rows of <paramref name="sql"/> on the EDE database.</summary>
        Friend Function Lignes(sql As String, ParamArray parameters As SqlParameter()) As DataRowCollection
            Using worker As NewLordarenDataWorker = NewEdeDataWorker.NewInstance
                Return worker.GetDataTable(Nothing, CommandType.Text, sql, parameters).Rows
            End Using
        End Function

        ''' <summary>The day <paramref name="d"/> as a Date, for a query parameter.</summary>
        Friend Function Jour(d As DateOnly) As Date
            Return New Date(d.Year, d.Month, d.Day)
        End Function

    End Module

    ''' <summary>A herd's number, as the EDE identifies the herd (table columns NumCheptel).</summary>
    Public Class IdentifiantCheptel

        Public Sub New(numero As Object)
            Me.Numero = If(numero Is Nothing, String.Empty, numero.ToString())
        End Sub

        Public ReadOnly Property Numero As String

        Public Overrides Function ToString() As String
            Return Numero
        End Function

    End Class

    ''' <summary>One edition of a herd's cattle book (table HistoArsoeEdit).</summary>
    Public Class HistoArsoeEdit
        Public Property DateHeureEdition As Date
        Public Property NombreBovinsValide As Integer
        Public Property NombrePages As Integer
    End Class

    ''' <summary>The editions of a herd's cattle book.</summary>
    Public Class EditionsArsoe

        Private ReadOnly _NumCheptel As String

        Public Sub New(numCheptel As String)
            _NumCheptel = numCheptel
        End Sub

        ''' <summary>The last book edited for <paramref name="annee"/>, or Nothing; <paramref name="avecProvisoires"/> counts the provisional ones too.</summary>
        Public Function GetLastEditionLivreBovin(annee As Integer, avecProvisoires As Boolean) As HistoArsoeEdit
            Dim rows As DataRowCollection = Lignes(
                "SELECT DateHeureEdition, NombreBovinsValide, NombrePages FROM HistoArsoeEdit " &
                "WHERE NumCheptel = @Num AND Annee = @Annee AND (Provisoire = 0 OR @AvecProvisoires = 1) ORDER BY DateHeureEdition DESC LIMIT 1",
                New SqlParameter("@Num", _NumCheptel), New SqlParameter("@Annee", annee), New SqlParameter("@AvecProvisoires", If(avecProvisoires, 1, 0)))
            If rows.Count = 0 Then Return Nothing
            Return New HistoArsoeEdit With {.DateHeureEdition = CDate(rows(0)("DateHeureEdition")), .NombreBovinsValide = CInt(rows(0)("NombreBovinsValide")), .NombrePages = CInt(rows(0)("NombrePages"))}
        End Function

    End Class

    ''' <summary>How a herd's movements of a year were notified (table StatTypeNotif).</summary>
    Public Class StatTypeNotif
        Public Property NombrePapier As Integer
        Public Property NombreElectronique As Integer
        Public Property NombreIgnore As Integer
    End Class

    ''' <summary>The notification statistics of a herd.</summary>
    Public Class StatsTypeNotification

        Private ReadOnly _NumCheptel As String

        Public Sub New(numCheptel As String)
            _NumCheptel = numCheptel
        End Sub

        ''' <summary>The statistics of <paramref name="annee"/>, or Nothing when none was computed.</summary>
        Public Function GetStatistiqueAnnee(annee As Integer) As StatTypeNotif
            Dim rows As DataRowCollection = Lignes("SELECT NombrePapier, NombreElectronique, NombreIgnore FROM StatTypeNotif WHERE NumCheptel = @Num AND Annee = @Annee",
                                                   New SqlParameter("@Num", _NumCheptel), New SqlParameter("@Annee", annee))
            If rows.Count = 0 Then Return Nothing
            Return New StatTypeNotif With {.NombrePapier = CInt(rows(0)("NombrePapier")), .NombreElectronique = CInt(rows(0)("NombreElectronique")), .NombreIgnore = CInt(rows(0)("NombreIgnore"))}
        End Function

    End Class

    ''' <summary>Ear tags delivered to a herd (table Boucle): Type "4" birth, "8" re-tagging; Technologie CONV, HDX or FDX.</summary>
    Public Class BoucleBovinCollection
        Inherits List(Of String)

        Private Shared Function Load(sql As String, ParamArray parameters As SqlParameter()) As BoucleBovinCollection
            Dim result As New BoucleBovinCollection
            For Each r As DataRow In Lignes(sql, parameters)
                result.Add(CStr(r("NumBoucle")))
            Next
            Return result
        End Function

        Private Shared Function Parametres(id As IdentifiantCheptel, dd As DateOnly, df As DateOnly, type As String, techno As String) As SqlParameter()
            Return {New SqlParameter("@Num", id.Numero), New SqlParameter("@Debut", Jour(dd)), New SqlParameter("@Fin", Jour(df)),
                    New SqlParameter("@Type", type), New SqlParameter("@Techno", techno)}
        End Function

        ''' <summary>The conventional tags of <paramref name="type"/> delivered from <paramref name="dd"/> to <paramref name="df"/>.</summary>
        Public Shared Function LoadConv(id As IdentifiantCheptel, dd As DateOnly, df As DateOnly, type As String) As BoucleBovinCollection
            Return LoadElec(id, dd, df, type, "CONV")
        End Function

        ''' <summary>The electronic tags of <paramref name="type"/> and technology <paramref name="techno"/> delivered from <paramref name="dd"/> to <paramref name="df"/>.</summary>
        Public Shared Function LoadElec(id As IdentifiantCheptel, dd As DateOnly, df As DateOnly, type As String, techno As String) As BoucleBovinCollection
            Return Load("SELECT NumBoucle FROM Boucle WHERE NumCheptel = @Num AND DateLivraison BETWEEN @Debut AND @Fin AND TypeBoucle = @Type AND Technologie = @Techno",
                        Parametres(id, dd, df, type, techno))
        End Function

    End Class

    ''' <summary>The N98 birth tags delivered to a herd in a period and not used yet (its N98 stock).</summary>
    Public Class BoucleNaissBovinCollection
        Inherits List(Of String)

        Public Shared Function Load(cheptel As Cheptel, dd As DateOnly, df As DateOnly) As BoucleNaissBovinCollection
            Dim result As New BoucleNaissBovinCollection
            For Each r As DataRow In Lignes("SELECT NumBoucle FROM Boucle WHERE NumCheptel = @Num AND TypeBoucle = '4' AND Technologie = 'CONV' AND DateLivraison BETWEEN @Debut AND @Fin AND DatePose IS NULL",
                                            New SqlParameter("@Num", cheptel.NumeroCheptel), New SqlParameter("@Debut", Jour(dd)), New SqlParameter("@Fin", Jour(df)))
                result.Add(CStr(r("NumBoucle")))
            Next
            Return result
        End Function

    End Class

    ''' <summary>A herd's UBE of a year, as GEREMIE computed them (table MIL_UBE, herd number without "FR").</summary>
    Public Class CalculUbe
        Public Property UbeVache As Decimal
        Public Property UbeAutresBovins As Decimal

        Public Shared Function Load(cheptel As Cheptel, annee As Integer) As CalculUbe
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                Dim dt As DataTable = worker.GetDataTable(Nothing, CommandType.Text, "SELECT UbeVache, UbeAutresBovins FROM MIL_UBE WHERE Annee = @Annee AND NumeroCheptel = @Num",
                                                          New SqlParameter("@Annee", annee), New SqlParameter("@Num", Strings.Right(cheptel.NumeroCheptel, 8)))
                If dt.Rows.Count = 0 Then Return Nothing
                Return New CalculUbe With {.UbeVache = CDec(dt.Rows(0)("UbeVache")), .UbeAutresBovins = CDec(dt.Rows(0)("UbeAutresBovins"))}
            End Using
        End Function
    End Class

    ''' <summary>A herd's sheep and goat census of a year (table RecensementOC).</summary>
    Public Class RecensementOC
        Public Property AnneeBdni As Integer
        Public Property OvinsLaitReproducteurs As Integer
        Public Property OvinsViandeReproducteurs As Integer
        Public Property OvinsLaitAnneePassee As Integer
        Public Property OvinsViandeAnneePassee As Integer
        Public Property OvinsEngraissesAnneePassee As Integer
        Public Property CaprinsLaitReproducteurs As Integer
        Public Property CaprinsViandeReproducteurs As Integer
        Public Property CaprinsLaitAnneePassee As Integer
        Public Property CaprinsViandeAnneePassee As Integer
        Public Property CaprinsEngraissesAnneePassee As Integer

        ''' <summary>The herd's latest census.</summary>
        Public Shared Function LoadMaxAnnee(cheptel As Cheptel) As RecensementOC
            Return LoadMaxAnnee(cheptel, Integer.MaxValue)
        End Function

        ''' <summary>The herd's latest census of a year up to <paramref name="anneeMax"/>, or Nothing.</summary>
        Public Shared Function LoadMaxAnnee(cheptel As Cheptel, anneeMax As Integer) As RecensementOC
            Dim rows As DataRowCollection = Lignes("SELECT * FROM RecensementOC WHERE NumCheptel = @Num AND AnneeBdni <= @Max ORDER BY AnneeBdni DESC LIMIT 1",
                                                   New SqlParameter("@Num", cheptel.NumeroCheptel), New SqlParameter("@Max", anneeMax))
            If rows.Count = 0 Then Return Nothing
            Dim r As DataRow = rows(0)
            Return New RecensementOC With {
                .AnneeBdni = CInt(r("AnneeBdni")),
                .OvinsLaitReproducteurs = CInt(r("OvinsLaitReproducteurs")), .OvinsViandeReproducteurs = CInt(r("OvinsViandeReproducteurs")),
                .OvinsLaitAnneePassee = CInt(r("OvinsLaitAnneePassee")), .OvinsViandeAnneePassee = CInt(r("OvinsViandeAnneePassee")),
                .OvinsEngraissesAnneePassee = CInt(r("OvinsEngraissesAnneePassee")),
                .CaprinsLaitReproducteurs = CInt(r("CaprinsLaitReproducteurs")), .CaprinsViandeReproducteurs = CInt(r("CaprinsViandeReproducteurs")),
                .CaprinsLaitAnneePassee = CInt(r("CaprinsLaitAnneePassee")), .CaprinsViandeAnneePassee = CInt(r("CaprinsViandeAnneePassee")),
                .CaprinsEngraissesAnneePassee = CInt(r("CaprinsEngraissesAnneePassee"))}
        End Function
    End Class

    ''' <summary>A value of a herd's APCA follow-up for a period (table SuiviApca), e.g. code TBE003, the average cattle count.</summary>
    Public Class SuiviApca
        Public Property Valeur As Decimal

        Public Shared Function Load(id As IdentifiantCheptel, periode As String, code As String) As SuiviApca
            Dim rows As DataRowCollection = Lignes("SELECT Valeur FROM SuiviApca WHERE NumCheptel = @Num AND Periode = @Periode AND Code = @Code",
                                                   New SqlParameter("@Num", id.Numero), New SqlParameter("@Periode", periode), New SqlParameter("@Code", code))
            If rows.Count = 0 Then Return Nothing
            Return New SuiviApca With {.Valeur = CDec(rows(0)("Valeur"))}
        End Function
    End Class

    ''' <summary>A herd's ASDA status (green, yellow) on a date (table CheptelAsda).</summary>
    Public Class CheptelAsda
        Public Property AsdaVerte As Boolean
        Public Property AsdaJaune As Boolean

        Public Shared Function Load(id As IdentifiantCheptel, dateValeur As Date) As CheptelAsda
            Dim rows As DataRowCollection = Lignes("SELECT AsdaVerte, AsdaJaune FROM CheptelAsda WHERE NumCheptel = @Num AND DateDebut <= @Date AND (DateFin IS NULL OR DateFin >= @Date)",
                                                   New SqlParameter("@Num", id.Numero), New SqlParameter("@Date", dateValeur))
            If rows.Count = 0 Then Return Nothing
            Return New CheptelAsda With {.AsdaVerte = CBool(rows(0)("AsdaVerte")), .AsdaJaune = CBool(rows(0)("AsdaJaune"))}
        End Function
    End Class

    ''' <summary>Animals of a herd.</summary>
    Public Class BovinCollection
        Inherits List(Of String)

        ''' <summary>The calves born in the herd in <paramref name="annee"/> of a breed under a CPB contract on their birth day.</summary>
        Public Shared Function LoadVeauxCBP(id As IdentifiantCheptel, annee As Integer) As BovinCollection
            Dim result As New BovinCollection
            For Each r As DataRow In Lignes(
                "SELECT DISTINCT b.NumBovin FROM Presence p JOIN Bovin b ON b.NumBovin = p.NumBovin " &
                "JOIN ContratCpb c ON c.NumCheptel = p.NumCheptel AND c.CodeRace = b.Race AND b.DateNaissance BETWEEN c.DateDebutContrat AND c.DateFinContrat " &
                "WHERE p.NumCheptel = @Num AND p.CauseEntree = 'N' AND YEAR(b.DateNaissance) = @Annee",
                New SqlParameter("@Num", id.Numero), New SqlParameter("@Annee", annee))
                result.Add(CStr(r("NumBovin")))
            Next
            Return result
        End Function
    End Class

    ''' <summary>Sheep and goat circulation documents of a herd (table DocumentCircOC); Support "P" paper, "E" electronic.</summary>
    Public Class DocumentCircOCCollection
        Inherits List(Of String)

        Public Shared Function Load(id As IdentifiantCheptel, dd As DateOnly, df As DateOnly, support As String) As DocumentCircOCCollection
            Dim result As New DocumentCircOCCollection
            For Each r As DataRow In Lignes("SELECT NumDocument FROM DocumentCircOC WHERE NumCheptel = @Num AND DateDocument BETWEEN @Debut AND @Fin AND Support = @Support",
                                            New SqlParameter("@Num", id.Numero), New SqlParameter("@Debut", Jour(dd)),
                                            New SqlParameter("@Fin", Jour(df)), New SqlParameter("@Support", support))
                result.Add(CStr(r("NumDocument")))
            Next
            Return result
        End Function
    End Class

End Namespace
