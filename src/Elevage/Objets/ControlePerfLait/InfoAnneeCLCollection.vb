Imports GallaTor.Objets.Core

Namespace Elevage.Objets.ControlePerfLait

    ''' <summary>The rows of figures shown above a year's bilans.</summary>
    Public Class InfoAnneeCLCollection
        Inherits SortableBindingList(Of InfoAnneeCL)

        Public Shared ReadOnly Property NewInstance As InfoAnneeCLCollection
            Get
                Return New InfoAnneeCLCollection()
            End Get
        End Property

    End Class

End Namespace
