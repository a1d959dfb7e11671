Imports Lordaren.Data
Imports Microsoft.Data.SqlClient

Namespace InterServices.Objets

    ''' <summary>An organisme (the association itself, the ATM, a GDS...) that bills or is paid.</summary>
    Public Class Organisme

        Public Property IdOrganisme As String
        Public Property LibelleCourt As String

        Public Overrides Function ToString() As String
            Return LibelleCourt
        End Function

        ''' <summary>The organisme of code <paramref name="idOrganisme"/>, Nothing when there is none.</summary>
        Public Shared Function GetOrganisme(idOrganisme As String) As Organisme
            Return OrganismeCollection.Load().FirstOrDefault(Function(o) String.Equals(o.IdOrganisme, idOrganisme, StringComparison.OrdinalIgnoreCase))
        End Function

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
                For Each r As DataRow In w.GetDataTable(Nothing, CommandType.Text, "SELECT IdOrganisme, LibelleCourt FROM Organisme ORDER BY IdOrganisme").Rows
                    result.Add(New Organisme With {.IdOrganisme = CStr(r("IdOrganisme")), .LibelleCourt = CStr(r("LibelleCourt"))})
                Next
            End Using
            Return result
        End Function

    End Class

End Namespace
