Imports GallaTor.Objets
Imports GallaTor.Objets.Core

Namespace Elevage.Objets.OpCom

    ''' <summary>The movements read from the traders' files.</summary>
    Public Class MvtOpComCollection
        Inherits SelectableCollection(Of MvtOpCom)

        Public Shared Function NewInstance() As MvtOpComCollection
            Return New MvtOpComCollection()
        End Function

        ''' <summary>
        ''' Reads the movements of the ticked files. A file whose lines are all right is marked
        ''' <see cref="StatutFichierOpCom.Traite"/> and gives its movements; a file with a wrong line is
        ''' marked <see cref="StatutFichierOpCom.EnErreur"/> and gives none. A file that can't be read
        ''' stops the load with its <see cref="IO.IOException"/>.
        ''' </summary>
        ''' <param name="decalageSemaine">Days from the Monday of a file's week to the first day of the week its movements cover.</param>
        Public Shared Async Function LoadAsync(fichiers As FichierOpComCollection, decalageSemaine As Integer, progress As IProgress(Of ProgressInfo)) As Task(Of MvtOpComCollection)
            Dim result As MvtOpComCollection = NewInstance()
            Dim position As Integer = 0
            For Each fichier As FichierOpCom In fichiers.SelectedItems
                position += 1
                progress?.Report(New ProgressInfo(position, fichiers.Count, fichier.Fichier.Name))
                Dim mouvements As List(Of MvtOpCom) = Await fichier.LireMouvementsAsync(decalageSemaine)
                If mouvements Is Nothing Then
                    fichier.Statut = StatutFichierOpCom.EnErreur
                Else
                    mouvements.ForEach(AddressOf result.Add)
                    fichier.Statut = StatutFichierOpCom.Traite
                End If
            Next
            Return result
        End Function

    End Class

End Namespace
