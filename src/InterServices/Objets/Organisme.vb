Imports Lordaren.Data
Imports Microsoft.Data.SqlClient

Namespace InterServices.Objets

    ''' <summary>An organisme (the association itself, the ATM, a GDS...) that bills or is paid.</summary>
    Public Class Organisme

        Public Property IdOrganisme As String
        Public Property LibelleCourt As String
        ''' <summary>A GDS (sanitary defence group): it takes no payment mode D.</summary>
        Public Property EstGds As Boolean
        Public Property IdComptabilite As String

        ''' <summary>The accounting that keeps the organisme's books, Nothing when none does.</summary>
        Public ReadOnly Property Comptabilite As Global.Lordaren.Facturation.Objets.Comptabilite
            Get
                Return Global.Lordaren.Facturation.Objets.Comptabilite.LoadAll().FirstOrDefault(Function(c) c.IdComptabilite = IdComptabilite)
            End Get
        End Property

        ''' <summary>The accounting options in force on <paramref name="jour"/> (none set: all off).</summary>
        Public Function GetOptions(jour As Date) As OptionsComptabilite
            Using w = NewInterServicesDataWorker.NewInstance
                Dim dt As DataTable = w.GetDataTable(Nothing, CommandType.Text,
                    "SELECT EstComptabiliteMuse, UsesOctagri FROM OrganismeOptionsComptabilite WHERE IdOrganisme = @Id AND DateDebut <= @Jour ORDER BY DateDebut DESC LIMIT 1",
                    New SqlParameter("@Id", IdOrganisme), New SqlParameter("@Jour", jour))
                If dt.Rows.Count = 0 Then Return New OptionsComptabilite
                Return New OptionsComptabilite With {.EstComptabiliteMuse = CBool(dt.Rows(0)("EstComptabiliteMuse")), .UsesOctagri = CBool(dt.Rows(0)("UsesOctagri"))}
            End Using
        End Function

        Public Overrides Function ToString() As String
            Return LibelleCourt
        End Function

        ''' <summary>The organisme of code <paramref name="idOrganisme"/>, Nothing when there is none.</summary>
        Public Shared Function GetOrganisme(idOrganisme As String) As Organisme
            Return OrganismeCollection.Load().FirstOrDefault(Function(o) String.Equals(o.IdOrganisme, idOrganisme, StringComparison.OrdinalIgnoreCase))
        End Function

    End Class

    ''' <summary>How an organisme's accounting works from a day on: books in MUSE, herds known to OCTAGRI.</summary>
    Public Class OptionsComptabilite
        Public Property EstComptabiliteMuse As Boolean
        Public Property UsesOctagri As Boolean
    End Class

    ''' <summary>The organismes, by code.</summary>
    Public Class OrganismeCollection
        Inherits List(Of Organisme)

        Public Shared Function NewInstance() As OrganismeCollection
            Return New OrganismeCollection
        End Function

        ''' <summary>Whether the organisme of code <paramref name="idOrganisme"/> is in the list.</summary>
        Public Function Contient(idOrganisme As String) As Boolean
            Return Me.Any(Function(o) o IsNot Nothing AndAlso o.IdOrganisme = idOrganisme)
        End Function

        Public Shared Function Load() As OrganismeCollection
            Dim result As New OrganismeCollection
            Using w = NewInterServicesDataWorker.NewInstance
                For Each r As DataRow In w.GetDataTable(Nothing, CommandType.Text, "SELECT o.IdOrganisme, o.LibelleCourt, COALESCE(p.EstGds, 0) AS EstGds, p.IdComptabilite " &
                                                        "FROM Organisme o LEFT JOIN OrganismeParametre p ON p.IdOrganisme = o.IdOrganisme ORDER BY o.IdOrganisme").Rows
                    result.Add(New Organisme With {.IdOrganisme = CStr(r("IdOrganisme")), .LibelleCourt = CStr(r("LibelleCourt")),
                                                   .EstGds = CBool(r("EstGds")), .IdComptabilite = If(IsDBNull(r("IdComptabilite")), Nothing, CStr(r("IdComptabilite")))})
                Next
            End Using
            Return result
        End Function

    End Class

End Namespace
