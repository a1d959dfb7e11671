Imports GallaTor.Objets.Editions
Imports Lordaren.Elevage.Editions
Imports Lordaren.Elevage.Objets.Statistiques

Namespace Elevage.UIWorkers

    ''' <summary>Prints the electronic ear-tag lists per herd through <see cref="PublipostageBouclesBovElec"/>.</summary>
    Public Class BilanBoucBovinElecUIWorker
        Implements IBilanBoucBovinElecUIWorker

        ''' <summary>
        ''' One mail merge serves the worker's whole life. Ajouter accumulates herds into it, and
        ''' Publipostage hands back this same object.
        ''' </summary>
        Private ReadOnly _Publipostage As New PublipostageBouclesBovElec

        Public ReadOnly Property Publipostage As IBasePublipostage(Of BilanBoucBovinElec) Implements IBilanBoucBovinElecUIWorker.Publipostage
            Get
                Return _Publipostage
            End Get
        End Property

        ''' <summary>
        ''' Herds are only appended, so a print covers every herd added so far.
        ''' </summary>
        Public Sub Ajouter(bilan As BilanBoucBovinElec) Implements IBilanBoucBovinElecUIWorker.Ajouter
            _Publipostage.Ajouter(bilan)
        End Sub

    End Class

End Namespace
