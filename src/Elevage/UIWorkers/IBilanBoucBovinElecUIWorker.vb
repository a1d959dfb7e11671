Imports GallaTor.Objets.Editions
Imports Lordaren.Elevage.Objets.Statistiques

Namespace Elevage.UIWorkers

    ''' <summary>What the electronic ear-tag screen prints with: the lists per herd, as a mail merge.</summary>
    Public Interface IBilanBoucBovinElecUIWorker

        ''' <summary>The mail merge that prints one list per herd added.</summary>
        ReadOnly Property Publipostage As IBasePublipostage(Of BilanBoucBovinElec)

        ''' <summary>Adds a herd to the next print.</summary>
        Sub Ajouter(bilan As BilanBoucBovinElec)

    End Interface

End Namespace
