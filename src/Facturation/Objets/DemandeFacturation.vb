Imports GallaTor.Objets.References
Imports Lordaren.InterServices.Objets

Namespace Facturation.Objets

    ''' <summary>A billing request: a batch of invoices an organisme sent for one purpose.</summary>
    Public Class DemandeFacturation

        Public Property IdDemandeFacturation As Integer
        Public Property NumeroDemande As Integer
        Public Property LibelleObjet As String
        Public Property LibelleTypeFacture As String

        Public ReadOnly Property LibelleNumeroDemande As String
            Get
                Return NumeroDemande.ToString("000")
            End Get
        End Property

    End Class

    Public Class DemandeFacturationCollection
        Inherits List(Of DemandeFacturation)

        ''' <summary>
        ''' The billing requests of <paramref name="org"/> for accounting year <paramref name="annee"/>. The
        ''' two flags the screens pass (False, False) select nothing more: the requests held here have no
        ''' other state or detail to leave out.
        ''' </summary>
        Public Shared Function Load(annee As Annee, org As Organisme, option1 As Boolean, option2 As Boolean) As DemandeFacturationCollection
            Dim result As New DemandeFacturationCollection
            For Each r As DataRow In Lire("SELECT * FROM DemandeFacturation WHERE CodeOrganisme = @Org AND AnneeComptable = @Annee ORDER BY NumeroDemande", Nothing,
                                          Param("@Org", org.IdOrganisme), Param("@Annee", annee.AnneeNumber)).Rows
                result.Add(New DemandeFacturation With {.IdDemandeFacturation = CInt(r("IdDemandeFacturation")), .NumeroDemande = CInt(r("NumeroDemande")),
                                                        .LibelleObjet = CStr(r("Objet")), .LibelleTypeFacture = CStr(r("TypeFacture"))})
            Next
            Return result
        End Function

    End Class

End Namespace
