' TEMPORARY (issue 8 writes the types of cotisation): what a fee reads of its type, until it lands.
Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    Public Class TypeCotisationArticle
        Public Property ModeDecompte As RefFacturationDivers
        Public Property PrixUnitaire As Decimal
        Public Property TauxTva As Decimal
        Public Property Facultatif As Boolean
    End Class

    Public Class DetailCoupDurVolaille
        Public Property TypeVolaille As String
        Public Property LibelleTypeVolaille As String
    End Class

    Public Class TypeCotisation
        Public Property IdTypeCotisation As Integer
        Public Property Libelle As String
        Public Property CodeEspece As String
        Public Property CodeOrganisme As String
        Public Property Annee As Integer
        Public Property Campagne As Integer
        Public Property CodeModeSelection As String
        Public Property NombreBovinsArrondi As Boolean
        Public Property OnlyActifsDateJourTraitement As Boolean
        Public Property DateRechercheActifOC As Date
        Public Property CodeDepartementSelection As String
        Public Property LibelleDepartementSelection As String
        Public Property Articles As New List(Of TypeCotisationArticle)
        Public Property DetailsCoupDurVolaille As New List(Of DetailCoupDurVolaille)

        Public Shared Function Load(id As Integer) As TypeCotisation
            Using w = NewLordarenDataWorker.NewInstance
                Dim t As DataTable = w.GetDataTable(Nothing, CommandType.Text, "SELECT * FROM TypeCotisation WHERE IdTypeCotisation = @Id", New SqlParameter("@Id", id))
                If t.Rows.Count = 0 Then Return Nothing
                Dim r As DataRow = t.Rows(0)
                Dim tc As New TypeCotisation With {.IdTypeCotisation = id, .Libelle = CStr(r("Libelle")), .CodeEspece = CStr(r("CodeEspece")), .CodeOrganisme = CStr(r("CodeOrganisme")),
                    .Annee = CInt(r("Annee")), .Campagne = CInt(r("Campagne")), .CodeModeSelection = CStr(r("CodeModeSelection")), .NombreBovinsArrondi = CBool(r("NombreBovinsArrondi")),
                    .OnlyActifsDateJourTraitement = CBool(r("OnlyActifsDateJourTraitement")), .DateRechercheActifOC = CDate(r("DateRechercheActifOC")),
                    .CodeDepartementSelection = CStr(r("CodeDepartementSelection"))}
                For Each a As DataRow In w.GetDataTable(Nothing, CommandType.Text, "SELECT * FROM TypeCotisationArticle WHERE IdTypeCotisation = @Id ORDER BY CodeModeDecompte", New SqlParameter("@Id", id)).Rows
                    tc.Articles.Add(New TypeCotisationArticle With {.ModeDecompte = New RefFacturationDivers("COTDEC", CStr(a("CodeModeDecompte")), CStr(a("Libelle"))),
                        .PrixUnitaire = CDec(a("PrixUnitaire")), .TauxTva = CDec(a("TauxTva")), .Facultatif = CBool(a("Facultatif"))})
                Next
                For Each d As DataRow In w.GetDataTable(Nothing, CommandType.Text, "SELECT * FROM TypeCotisationCoupDurVolaille WHERE IdTypeCotisation = @Id", New SqlParameter("@Id", id)).Rows
                    tc.DetailsCoupDurVolaille.Add(New DetailCoupDurVolaille With {.TypeVolaille = CStr(d("TypeVolaille")), .LibelleTypeVolaille = CStr(d("LibelleTypeVolaille"))})
                Next
                Return tc
            End Using
        End Function
    End Class

End Namespace
