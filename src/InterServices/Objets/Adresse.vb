Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace InterServices.Objets

    ''' <summary>A postal address, line by line.</summary>
    Public Interface IAdresse
        ''' <summary>
        ''' Callers see only getters here. The class below implements them with settable properties,
        ''' and Load fills them.
        ''' </summary>
        ReadOnly Property Destinataire1 As String
        ReadOnly Property Destinataire2 As String
        ReadOnly Property ComplementAdresse As String
        ReadOnly Property AdresseVoie As String
        ReadOnly Property DistributionSpeciale As String
        ReadOnly Property CodePostal As String
        ReadOnly Property Commune As String
        ReadOnly Property Pays As String
    End Interface

    ''' <summary>An address of a holder (table AdresseCheptel), of a type: F billing, C mail.</summary>
    Public Class Adresse
        Implements IAdresse

        Public Property Destinataire1 As String Implements IAdresse.Destinataire1
        Public Property Destinataire2 As String Implements IAdresse.Destinataire2
        Public Property ComplementAdresse As String Implements IAdresse.ComplementAdresse
        Public Property AdresseVoie As String Implements IAdresse.AdresseVoie
        Public Property DistributionSpeciale As String Implements IAdresse.DistributionSpeciale
        Public Property CodePostal As String Implements IAdresse.CodePostal
        Public Property Commune As String Implements IAdresse.Commune
        Public Property Pays As String Implements IAdresse.Pays

        ''' <summary>The address of type <paramref name="type"/> of holder <paramref name="numero"/>, or Nothing; disposes <paramref name="worker"/>.</summary>
        Public Shared Function Load(worker As NewLordarenDataWorker, numero As String, type As String) As Adresse
            ' The worker the caller passes in is disposed when the function ends, whether it
            ' returns an address, returns Nothing or throws. The caller must not use it
            ' afterwards.
            Using worker
                Dim dt As DataTable = worker.GetDataTable(Nothing, CommandType.Text, "SELECT * FROM AdresseCheptel WHERE NumCheptel = @Num AND TypeAdresse = @Type",
                                                          New SqlParameter("@Num", numero), New SqlParameter("@Type", type))
                ' A holder with no address of this type gives Nothing rather than an empty
                ' Adresse.
                If dt.Rows.Count = 0 Then Return Nothing
                ' When several rows match, only the first one is used, in whatever order the query
                ' returns them.
                Dim r As DataRow = dt.Rows(0)
                ' A NULL column becomes String.Empty, so no property of a loaded Adresse is
                ' Nothing. A column name absent from the result makes the row lookup throw.
                Dim v = Function(c As String) If(IsDBNull(r(c)), String.Empty, CStr(r(c)))
                Return New Adresse With {.Destinataire1 = v("Destinataire1"), .Destinataire2 = v("Destinataire2"), .ComplementAdresse = v("ComplementAdresse"),
                    .AdresseVoie = v("AdresseVoie"), .DistributionSpeciale = v("DistributionSpeciale"), .CodePostal = v("CodePostal"), .Commune = v("Commune"), .Pays = v("Pays")}
            End Using
        End Function

    End Class

End Namespace
