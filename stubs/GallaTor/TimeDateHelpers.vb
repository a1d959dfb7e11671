' Stand-in for the GallaTor framework's date helpers (GallaTor.TimeDateHelpers, the vendor's, not
' served by any registry).
Namespace GallaTor.TimeDateHelpers

    Public NotInheritable Class DateOnlyHelper

        Private Sub New()
        End Sub

        ''' <summary>Today.</summary>
        Public Shared ReadOnly Property Now As DateOnly
            Get
                Return DateOnly.FromDateTime(Date.Today)
            End Get
        End Property

    End Class

End Namespace
