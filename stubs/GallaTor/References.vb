' Stand-in for the GallaTor framework's reference types (GallaTor.Objets.References, the vendor's,
' not served by any registry): years, periods and the like.
Namespace GallaTor.Objets.References

    ''' <summary>A calendar year.</summary>
    Public Class Annee

        Public Sub New(d As Date)
            AnneeNumber = d.Year
        End Sub

        Public Sub New(annee As Integer)
            AnneeNumber = annee
        End Sub

        Public ReadOnly Property AnneeNumber As Integer

        Public ReadOnly Property PremierJanvier As Date
            Get
                Return New Date(AnneeNumber, 1, 1)
            End Get
        End Property

    End Class

    Public Module AnneeExtensions

        ''' <summary>The year in the type the business objects take (one type here).</summary>
        <System.Runtime.CompilerServices.Extension>
        Public Function ToOldAnnee(annee As Annee) As Annee
            Return annee
        End Function

    End Module

End Namespace
